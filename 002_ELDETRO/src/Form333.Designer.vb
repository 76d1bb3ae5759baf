<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form333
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

    Public WithEvents asFrameF2 As System.Windows.Forms.Panel
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents Check33 As System.Windows.Forms.CheckBox
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents flxDetails As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Grid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label48 As System.Windows.Forms.Label
    Public WithEvents Label52 As System.Windows.Forms.Label
    Public WithEvents Label60 As System.Windows.Forms.Label
    Public WithEvents Label61 As System.Windows.Forms.Label
    Public WithEvents Label72 As System.Windows.Forms.Label
    Public WithEvents Label73 As System.Windows.Forms.Label
    Public WithEvents Label78 As System.Windows.Forms.Label
    Public WithEvents lblPack As System.Windows.Forms.Label
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents ListGrid As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents PmsUCPatient1 As pmsUCPatientDetail
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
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
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text18 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text23 As System.Windows.Forms.TextBox
    Public WithEvents Text31 As System.Windows.Forms.TextBox
    Public WithEvents Text32 As System.Windows.Forms.TextBox
    Public WithEvents Text33 As System.Windows.Forms.TextBox
    Public WithEvents Text34 As System.Windows.Forms.TextBox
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
    Public WithEvents Text50 As System.Windows.Forms.TextBox
    Public WithEvents Text51 As System.Windows.Forms.TextBox
    Public WithEvents Text52 As System.Windows.Forms.TextBox
    Public WithEvents Text54 As System.Windows.Forms.TextBox
    Public WithEvents Text56 As System.Windows.Forms.TextBox
    Public WithEvents Text57 As System.Windows.Forms.TextBox
    Public WithEvents Text59 As System.Windows.Forms.TextBox
    Public WithEvents Text63 As System.Windows.Forms.TextBox
    Public WithEvents Text64 As System.Windows.Forms.TextBox
    Public WithEvents Text65 As System.Windows.Forms.TextBox
    Public WithEvents Text66 As System.Windows.Forms.TextBox
    Public WithEvents Text67 As System.Windows.Forms.TextBox
    Public WithEvents Text70 As System.Windows.Forms.TextBox
    Public WithEvents Text80 As System.Windows.Forms.TextBox
    Public WithEvents Text99 As System.Windows.Forms.TextBox
    Public WithEvents TextParty As System.Windows.Forms.TextBox
    Public WithEvents TextPrd As System.Windows.Forms.TextBox
    Public WithEvents Textprddetail As System.Windows.Forms.TextBox
    Public WithEvents txtBatchToPrint2 As System.Windows.Forms.TextBox
    Public WithEvents txtchallantype As System.Windows.Forms.TextBox
    Public WithEvents txtDiscountOn As System.Windows.Forms.TextBox
    Public WithEvents txtMobileNo As System.Windows.Forms.TextBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents TxtQuotNo As System.Windows.Forms.TextBox
    Public WithEvents txtSalePlan As System.Windows.Forms.TextBox
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents txtTime As System.Windows.Forms.TextBox
    Public WithEvents _Frame1_2 As System.Windows.Forms.GroupBox
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Public WithEvents _Label3_27 As System.Windows.Forms.Label
    Public WithEvents _Label80_7 As System.Windows.Forms.Label
    Public WithEvents _txtCommon_0 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_5 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_6 As System.Windows.Forms.TextBox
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
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label80 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.asFrameF2 = New System.Windows.Forms.Panel()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check8 = New System.Windows.Forms.CheckBox()
        Me.Check33 = New System.Windows.Forms.CheckBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.flxDetails = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.Grid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.lblPack = New System.Windows.Forms.Label()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.ListGrid = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MaskEdBox1 = New System.Windows.Forms.MaskedTextBox()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.PmsUCPatient1 = New pmsUCPatientDetail()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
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
        Me.Text16 = New System.Windows.Forms.TextBox()
        Me.Text17 = New System.Windows.Forms.TextBox()
        Me.Text18 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text21 = New System.Windows.Forms.TextBox()
        Me.Text23 = New System.Windows.Forms.TextBox()
        Me.Text31 = New System.Windows.Forms.TextBox()
        Me.Text32 = New System.Windows.Forms.TextBox()
        Me.Text33 = New System.Windows.Forms.TextBox()
        Me.Text34 = New System.Windows.Forms.TextBox()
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
        Me.Text50 = New System.Windows.Forms.TextBox()
        Me.Text51 = New System.Windows.Forms.TextBox()
        Me.Text52 = New System.Windows.Forms.TextBox()
        Me.Text54 = New System.Windows.Forms.TextBox()
        Me.Text56 = New System.Windows.Forms.TextBox()
        Me.Text57 = New System.Windows.Forms.TextBox()
        Me.Text59 = New System.Windows.Forms.TextBox()
        Me.Text63 = New System.Windows.Forms.TextBox()
        Me.Text64 = New System.Windows.Forms.TextBox()
        Me.Text65 = New System.Windows.Forms.TextBox()
        Me.Text66 = New System.Windows.Forms.TextBox()
        Me.Text67 = New System.Windows.Forms.TextBox()
        Me.Text70 = New System.Windows.Forms.TextBox()
        Me.Text80 = New System.Windows.Forms.TextBox()
        Me.Text99 = New System.Windows.Forms.TextBox()
        Me.TextParty = New System.Windows.Forms.TextBox()
        Me.TextPrd = New System.Windows.Forms.TextBox()
        Me.Textprddetail = New System.Windows.Forms.TextBox()
        Me.txtBatchToPrint2 = New System.Windows.Forms.TextBox()
        Me.txtchallantype = New System.Windows.Forms.TextBox()
        Me.txtDiscountOn = New System.Windows.Forms.TextBox()
        Me.txtMobileNo = New System.Windows.Forms.TextBox()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.TxtQuotNo = New System.Windows.Forms.TextBox()
        Me.txtSalePlan = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me._Frame1_2 = New System.Windows.Forms.GroupBox()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._Label3_27 = New System.Windows.Forms.Label()
        Me._Label80_7 = New System.Windows.Forms.Label()
        Me._txtCommon_0 = New System.Windows.Forms.TextBox()
        Me._txtCommon_1 = New System.Windows.Forms.TextBox()
        Me._txtCommon_2 = New System.Windows.Forms.TextBox()
        Me._txtCommon_3 = New System.Windows.Forms.TextBox()
        Me._txtCommon_4 = New System.Windows.Forms.TextBox()
        Me._txtCommon_5 = New System.Windows.Forms.TextBox()
        Me._txtCommon_6 = New System.Windows.Forms.TextBox()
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
        Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label80 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.flxDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label80, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.asFrameF2.Name = "asFrameF2"
        Me.Check1.Name = "Check1"
        Me.Check8.Name = "Check8"
        Me.Check33.Name = "Check33"
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.Combo5.Name = "Combo5"
        Me.Command2.Name = "Command2"
        Me.Command4.Name = "Command4"
        Me.flxDetails.Name = "flxDetails"
        Me.Frame2.Name = "Frame2"
        Me.Frame8.Name = "Frame8"
        Me.Grid1.Name = "Grid1"
        Me.Label7.Name = "Label7"
        Me.Label13.Name = "Label13"
        Me.Label14.Name = "Label14"
        Me.Label15.Name = "Label15"
        Me.Label16.Name = "Label16"
        Me.Label17.Name = "Label17"
        Me.Label18.Name = "Label18"
        Me.Label20.Name = "Label20"
        Me.Label21.Name = "Label21"
        Me.Label24.Name = "Label24"
        Me.Label25.Name = "Label25"
        Me.Label26.Name = "Label26"
        Me.Label34.Name = "Label34"
        Me.Label48.Name = "Label48"
        Me.Label52.Name = "Label52"
        Me.Label60.Name = "Label60"
        Me.Label61.Name = "Label61"
        Me.Label72.Name = "Label72"
        Me.Label73.Name = "Label73"
        Me.Label78.Name = "Label78"
        Me.lblPack.Name = "lblPack"
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.ListGrid.Name = "ListGrid"
        Me.MaskEdBox1.Name = "MaskEdBox1"
        Me.PmsUCMultiUnit1.Name = "PmsUCMultiUnit1"
        Me.PmsUCPatient1.Name = "PmsUCPatient1"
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
        Me.Text16.Name = "Text16"
        Me.Text17.Name = "Text17"
        Me.Text18.Name = "Text18"
        Me.Text19.Name = "Text19"
        Me.Text20.Name = "Text20"
        Me.Text21.Name = "Text21"
        Me.Text23.Name = "Text23"
        Me.Text31.Name = "Text31"
        Me.Text32.Name = "Text32"
        Me.Text33.Name = "Text33"
        Me.Text34.Name = "Text34"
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
        Me.Text50.Name = "Text50"
        Me.Text51.Name = "Text51"
        Me.Text52.Name = "Text52"
        Me.Text54.Name = "Text54"
        Me.Text56.Name = "Text56"
        Me.Text57.Name = "Text57"
        Me.Text59.Name = "Text59"
        Me.Text63.Name = "Text63"
        Me.Text64.Name = "Text64"
        Me.Text65.Name = "Text65"
        Me.Text66.Name = "Text66"
        Me.Text67.Name = "Text67"
        Me.Text70.Name = "Text70"
        Me.Text80.Name = "Text80"
        Me.Text99.Name = "Text99"
        Me.TextParty.Name = "TextParty"
        Me.TextPrd.Name = "TextPrd"
        Me.Textprddetail.Name = "Textprddetail"
        Me.txtBatchToPrint2.Name = "txtBatchToPrint2"
        Me.txtchallantype.Name = "txtchallantype"
        Me.txtDiscountOn.Name = "txtDiscountOn"
        Me.txtMobileNo.Name = "txtMobileNo"
        Me.txtProdPos.Name = "txtProdPos"
        Me.TxtQuotNo.Name = "TxtQuotNo"
        Me.txtSalePlan.Name = "txtSalePlan"
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtTime.Name = "txtTime"
        Me._Frame1_2.Name = "_Frame1_2"
        Me._Frame1_3.Name = "_Frame1_3"
        Me._Label3_27.Name = "_Label3_27"
        Me._Label80_7.Name = "_Label80_7"
        Me._txtCommon_0.Name = "_txtCommon_0"
        Me._txtCommon_1.Name = "_txtCommon_1"
        Me._txtCommon_2.Name = "_txtCommon_2"
        Me._txtCommon_3.Name = "_txtCommon_3"
        Me._txtCommon_4.Name = "_txtCommon_4"
        Me._txtCommon_5.Name = "_txtCommon_5"
        Me._txtCommon_6.Name = "_txtCommon_6"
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
        Me.Check8.Text = "Check8"
        Me.Check33.Text = "Check33"
        Me.cmdAddlInfo.Text = "cmdAddlInfo"
        Me.Command2.Text = "Command2"
        Me.Command4.Text = "Command4"
        Me.PmsUCMultiUnit1.Visible = False
        Me.PmsUCPatient1.Visible = False
        Me.Frame2.Visible = False
        Me.Frame8.Visible = False
        Me._Frame1_2.Visible = False
        Me._Frame1_3.Visible = False
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.asFrameF2, Me.Check1, Me.Check8, Me.Check33, Me.cmdAddlInfo, Me.Combo5, Me.Command2, Me.Command4, Me.Label7, Me.Label13, Me.Label14, Me.Label15, Me.Label16, Me.Label17, Me.Label18, Me.Label20, Me.Label21, Me.Label24, Me.Label25, Me.Label26, Me.Label34, Me.Label48, Me.Label52, Me.Label60, Me.Label61, Me.Label72, Me.Label73, Me.Label78, Me.lblPack, Me.lblUnitNo, Me.MaskEdBox1, Me.PmsUCMultiUnit1, Me.PmsUCPatient1, Me.Text1, Me.Text2, Me.Text3, Me.Text4, Me.Text5, Me.Text6, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text16, Me.Text17, Me.Text18, Me.Text19, Me.Text20, Me.Text21, Me.Text23, Me.Text31, Me.Text32, Me.Text33, Me.Text34, Me.Text35, Me.Text36, Me.Text37, Me.Text38, Me.Text39, Me.Text40, Me.Text41, Me.Text42, Me.Text43, Me.Text44, Me.Text45, Me.Text46, Me.Text47, Me.Text50, Me.Text51, Me.Text52, Me.Text54, Me.Text56, Me.Text57, Me.Text59, Me.Text63, Me.Text64, Me.Text65, Me.Text66, Me.Text67, Me.Text70, Me.Text80, Me.Text99, Me.TextParty, Me.TextPrd, Me.Textprddetail, Me.txtBatchToPrint2, Me.txtchallantype, Me.txtDiscountOn, Me.txtMobileNo, Me.txtProdPos, Me.TxtQuotNo, Me.txtSalePlan, Me.txtStripBoxLocation, Me.txtTime, Me._Label3_27, Me._Label80_7, Me._txtCommon_0, Me._txtCommon_1, Me._txtCommon_2, Me._txtCommon_3, Me._txtCommon_4, Me._txtCommon_5, Me._txtCommon_6, Me._txtDiscCommon_0, Me._txtDiscCommon_1, Me._txtDiscCommon_2, Me._txtDiscCommon_3, Me._txtDiscCommon_4, Me._txtDiscCommon_5, Me._txtDiscCommon_6, Me._txtDiscCommon_7, Me._txtDiscCommon_8, Me._txtDiscCommon_9, Me._txtDiscCommon_10, Me._txtDiscCommon_11, Me._txtDiscCommon_12, Me._txtDiscCommon_13, Me._txtDiscCommon_14, Me._txtDiscCommon_15}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 440 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = 200 + i
        Next
        ' The slip itself on top, each box under its caption and in Enter order: header, item line, the item
        ' grid (the batch list Grid1 over it while a product's batches are offered), totals and Accept.
        Dim shown() As System.Windows.Forms.Control = {Me.Text5, Me.Text6, Me.TextParty, Me.Text99, Me.Text36, Me.TextPrd, Me.Text13, Me.Text43, Me.Text8, Me.Text23, Me.Text19, Me.Text9, Me.Text20, Me.Text12, Me.Text14, Me.Command2}
        Dim captions() As String = {"Slip No.", "Date", "Party", "Code", "Cash/Credit", "Product", "Batch", "MRP", "Rate", "Qty.", "Free", "Amount", "Items", "Total", "Net Amount", ""}
        Dim place(,) As Integer = {{8, 24, 100}, {112, 24, 90}, {206, 24, 400}, {610, 24, 60}, {674, 24, 90}, {8, 72, 300}, {312, 72, 100}, {416, 72, 80}, {500, 72, 80}, {584, 72, 70}, {658, 72, 70}, {732, 72, 100}, {8, 384, 60}, {72, 384, 100}, {176, 384, 100}, {776, 380, 100}}
        For i As Integer = 0 To shown.Length - 1
            shown(i).SetBounds(place(i, 0), place(i, 1), place(i, 2), 22)
            shown(i).TabIndex = i
            Dim caption As New System.Windows.Forms.Label
            caption.Text = captions(i)
            caption.SetBounds(place(i, 0), place(i, 1) - 16, place(i, 2), 16)
            Me.Controls.Add(caption)
        Next
        Me.Command2.Height = 28
        Me.flxDetails.SetBounds(8, 1000, 890, 180)
        Me.flxDetails.TabIndex = 122
        Me.Grid1.SetBounds(8, 100, 890, 260)
        Me.Grid1.TabIndex = 123
        Me.Grid1.Visible = False
        Me.ListGrid.SetBounds(8, 100, 890, 260)
        Me.ListGrid.Cols = 46   ' the slip's line columns 0-45 (DistributionEditRead_SP, the line entry, DistributionAdd_SP)
        Me.ListGrid.TabIndex = 124
        Me.Frame1.SetIndex(Me._Frame1_2, CType(2, Short))
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me.Label3.SetIndex(Me._Label3_27, CType(27, Short))
        Me.Label80.SetIndex(Me._Label80_7, CType(7, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_0, CType(0, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_1, CType(1, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_2, CType(2, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_3, CType(3, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_4, CType(4, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_5, CType(5, Short))
        Me.txtCommon.SetIndex(Me._txtCommon_6, CType(6, Short))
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
        Me.ClientSize = New System.Drawing.Size(910, 1190)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.flxDetails)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame8)
        Me.Controls.Add(Me.Grid1)
        Me.Controls.Add(Me.ListGrid)
        Me.Controls.Add(Me._Frame1_2)
        Me.Controls.Add(Me._Frame1_3)
        Me.KeyPreview = True
        Me.Name = "Form333"
        Me.Text = "Packing Slip"
        CType(Me.flxDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ListGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label80, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
