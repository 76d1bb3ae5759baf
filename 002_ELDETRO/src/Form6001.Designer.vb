<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Form6001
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

    Public WithEvents chkBatchFlag As System.Windows.Forms.CheckBox
    Public WithEvents cmbTax As System.Windows.Forms.ComboBox
    Public WithEvents cmdAddlInfo As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents Combo3 As System.Windows.Forms.ComboBox
    Public WithEvents Combo5 As System.Windows.Forms.ComboBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public dtMUnitSOrd As New DataTable
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents frameBatch As System.Windows.Forms.GroupBox
    Public WithEvents FramePrvPrd As System.Windows.Forms.GroupBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label54 As System.Windows.Forms.Label
    Public WithEvents lblBatch As System.Windows.Forms.Label
    Public WithEvents lblmrp As System.Windows.Forms.Label
    Public WithEvents lblTotalQty As System.Windows.Forms.Label
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents List5 As System.Windows.Forms.ListBox
    Public WithEvents List6 As System.Windows.Forms.ListBox
    Public WithEvents List7 As System.Windows.Forms.ListBox
    Public WithEvents List8 As System.Windows.Forms.ListBox
    Public WithEvents lstRelease As System.Windows.Forms.ListBox
    Public WithEvents MaskEdBox7 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskValidDate As System.Windows.Forms.MaskedTextBox
    Public WithEvents MSHFLEXBATCH As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexList As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text4 As System.Windows.Forms.TextBox
    Public WithEvents Text5 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text7 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents Text9 As System.Windows.Forms.TextBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text11 As System.Windows.Forms.TextBox
    Public WithEvents Text12 As System.Windows.Forms.TextBox
    Public WithEvents Text13 As System.Windows.Forms.TextBox
    Public WithEvents Text14 As System.Windows.Forms.TextBox
    Public WithEvents Text15 As System.Windows.Forms.TextBox
    Public WithEvents Text19 As System.Windows.Forms.TextBox
    Public WithEvents Text20 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents txtBatch As System.Windows.Forms.TextBox
    Public WithEvents txtBatchToPrint2 As System.Windows.Forms.TextBox
    Public WithEvents txtCind As System.Windows.Forms.TextBox
    Public WithEvents txtDisc As System.Windows.Forms.TextBox
    Public WithEvents txtDiscAmt As System.Windows.Forms.TextBox
    Public WithEvents txtFactoryname As System.Windows.Forms.TextBox
    Public WithEvents txtFactoryno As System.Windows.Forms.TextBox
    Public WithEvents txtFromDt As System.Windows.Forms.TextBox
    Public WithEvents txtLrNo As System.Windows.Forms.TextBox
    Public WithEvents txtManualNo As System.Windows.Forms.TextBox
    Public WithEvents TxtMrp As System.Windows.Forms.TextBox
    Public WithEvents txtMUnitShow As System.Windows.Forms.TextBox
    Public WithEvents txtNetAmt As System.Windows.Forms.TextBox
    Public WithEvents txtNetRate As System.Windows.Forms.TextBox
    Public WithEvents txtOrgRate As System.Windows.Forms.TextBox
    Public WithEvents txtParty As System.Windows.Forms.TextBox
    Public WithEvents txtPartyNo As System.Windows.Forms.TextBox
    Public WithEvents txtPDisc As System.Windows.Forms.TextBox
    Public WithEvents txtpno As System.Windows.Forms.TextBox
    Public WithEvents txtPrdName As System.Windows.Forms.TextBox
    Public WithEvents txtProdPos As System.Windows.Forms.TextBox
    Public WithEvents txtPTax As System.Windows.Forms.TextBox
    Public WithEvents txtRounded As System.Windows.Forms.TextBox
    Public WithEvents txtScheme As System.Windows.Forms.TextBox
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents txtTaxAmt As System.Windows.Forms.TextBox
    Public WithEvents txtThrough As System.Windows.Forms.TextBox
    Public WithEvents txtToDt As System.Windows.Forms.TextBox
    Public WithEvents txtVehiclename As System.Windows.Forms.TextBox
    Public WithEvents txtvehicleno As System.Windows.Forms.TextBox
    Public WithEvents _Frame1_2 As System.Windows.Forms.GroupBox
    Public WithEvents _Frame1_3 As System.Windows.Forms.GroupBox
    Public WithEvents _lblPrdName_0 As System.Windows.Forms.Label
    Public WithEvents txtDiscCommon_0 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_1 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_2 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_3 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_4 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_5 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_6 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_7 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_8 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_9 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_10 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_11 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_12 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_13 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_14 As System.Windows.Forms.TextBox
    Public WithEvents txtDiscCommon_15 As System.Windows.Forms.TextBox
    Public WithEvents Frame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents lblPrdName As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents txtDiscCommon As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.chkBatchFlag = New System.Windows.Forms.CheckBox()
        Me.cmbTax = New System.Windows.Forms.ComboBox()
        Me.cmdAddlInfo = New System.Windows.Forms.Button()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.Combo3 = New System.Windows.Forms.ComboBox()
        Me.Combo5 = New System.Windows.Forms.ComboBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.frameBatch = New System.Windows.Forms.GroupBox()
        Me.FramePrvPrd = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.lblBatch = New System.Windows.Forms.Label()
        Me.lblmrp = New System.Windows.Forms.Label()
        Me.lblTotalQty = New System.Windows.Forms.Label()
        Me.lblUnitNo = New System.Windows.Forms.Label()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.List2 = New System.Windows.Forms.ListBox()
        Me.List3 = New System.Windows.Forms.ListBox()
        Me.List4 = New System.Windows.Forms.ListBox()
        Me.List5 = New System.Windows.Forms.ListBox()
        Me.List6 = New System.Windows.Forms.ListBox()
        Me.List7 = New System.Windows.Forms.ListBox()
        Me.List8 = New System.Windows.Forms.ListBox()
        Me.lstRelease = New System.Windows.Forms.ListBox()
        Me.MaskEdBox7 = New System.Windows.Forms.MaskedTextBox()
        Me.MaskValidDate = New System.Windows.Forms.MaskedTextBox()
        Me.MSHFLEXBATCH = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid3 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexList = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.PmsUCMultiUnit1 = New pmsUCMultiUnit()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.MaskedTextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text4 = New System.Windows.Forms.TextBox()
        Me.Text5 = New System.Windows.Forms.TextBox()
        Me.Text6 = New System.Windows.Forms.TextBox()
        Me.Text7 = New System.Windows.Forms.TextBox()
        Me.Text8 = New System.Windows.Forms.TextBox()
        Me.Text9 = New System.Windows.Forms.TextBox()
        Me.Text10 = New System.Windows.Forms.TextBox()
        Me.Text11 = New System.Windows.Forms.TextBox()
        Me.Text12 = New System.Windows.Forms.TextBox()
        Me.Text13 = New System.Windows.Forms.TextBox()
        Me.Text14 = New System.Windows.Forms.TextBox()
        Me.Text15 = New System.Windows.Forms.TextBox()
        Me.Text19 = New System.Windows.Forms.TextBox()
        Me.Text20 = New System.Windows.Forms.TextBox()
        Me.Text41 = New System.Windows.Forms.TextBox()
        Me.txtBatch = New System.Windows.Forms.TextBox()
        Me.txtBatchToPrint2 = New System.Windows.Forms.TextBox()
        Me.txtCind = New System.Windows.Forms.TextBox()
        Me.txtDisc = New System.Windows.Forms.TextBox()
        Me.txtDiscAmt = New System.Windows.Forms.TextBox()
        Me.txtFactoryname = New System.Windows.Forms.TextBox()
        Me.txtFactoryno = New System.Windows.Forms.TextBox()
        Me.txtFromDt = New System.Windows.Forms.TextBox()
        Me.txtLrNo = New System.Windows.Forms.TextBox()
        Me.txtManualNo = New System.Windows.Forms.TextBox()
        Me.TxtMrp = New System.Windows.Forms.TextBox()
        Me.txtMUnitShow = New System.Windows.Forms.TextBox()
        Me.txtNetAmt = New System.Windows.Forms.TextBox()
        Me.txtNetRate = New System.Windows.Forms.TextBox()
        Me.txtOrgRate = New System.Windows.Forms.TextBox()
        Me.txtParty = New System.Windows.Forms.TextBox()
        Me.txtPartyNo = New System.Windows.Forms.TextBox()
        Me.txtPDisc = New System.Windows.Forms.TextBox()
        Me.txtpno = New System.Windows.Forms.TextBox()
        Me.txtPrdName = New System.Windows.Forms.TextBox()
        Me.txtProdPos = New System.Windows.Forms.TextBox()
        Me.txtPTax = New System.Windows.Forms.TextBox()
        Me.txtRounded = New System.Windows.Forms.TextBox()
        Me.txtScheme = New System.Windows.Forms.TextBox()
        Me.txtStripBoxLocation = New System.Windows.Forms.TextBox()
        Me.txtTaxAmt = New System.Windows.Forms.TextBox()
        Me.txtThrough = New System.Windows.Forms.TextBox()
        Me.txtToDt = New System.Windows.Forms.TextBox()
        Me.txtVehiclename = New System.Windows.Forms.TextBox()
        Me.txtvehicleno = New System.Windows.Forms.TextBox()
        Me._Frame1_2 = New System.Windows.Forms.GroupBox()
        Me._Frame1_3 = New System.Windows.Forms.GroupBox()
        Me._lblPrdName_0 = New System.Windows.Forms.Label()
        Me.txtDiscCommon_0 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_1 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_2 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_3 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_4 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_5 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_6 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_7 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_8 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_9 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_10 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_11 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_12 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_13 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_14 = New System.Windows.Forms.TextBox()
        Me.txtDiscCommon_15 = New System.Windows.Forms.TextBox()
        Me.Frame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.lblPrdName = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtDiscCommon = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.MSHFLEXBATCH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblPrdName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.chkBatchFlag.Name = "chkBatchFlag"
        Me.cmbTax.Name = "cmbTax"
        Me.cmdAddlInfo.Name = "cmdAddlInfo"
        Me.Combo1.Name = "Combo1"
        Me.Combo3.Name = "Combo3"
        Me.Combo5.Name = "Combo5"
        Me.Command2.Name = "Command2"
        Me.Command3.Name = "Command3"
        Me.Frame5.Name = "Frame5"
        Me.Frame7.Name = "Frame7"
        Me.frameBatch.Name = "frameBatch"
        Me.FramePrvPrd.Name = "FramePrvPrd"
        Me.Label4.Name = "Label4"
        Me.Label20.Name = "Label20"
        Me.Label21.Name = "Label21"
        Me.Label22.Name = "Label22"
        Me.Label23.Name = "Label23"
        Me.Label54.Name = "Label54"
        Me.lblBatch.Name = "lblBatch"
        Me.lblmrp.Name = "lblmrp"
        Me.lblTotalQty.Name = "lblTotalQty"
        Me.lblUnitNo.Name = "lblUnitNo"
        Me.List1.Name = "List1"
        Me.List2.Name = "List2"
        Me.List3.Name = "List3"
        Me.List4.Name = "List4"
        Me.List5.Name = "List5"
        Me.List6.Name = "List6"
        Me.List7.Name = "List7"
        Me.List8.Name = "List8"
        Me.lstRelease.Name = "lstRelease"
        Me.MaskEdBox7.Name = "MaskEdBox7"
        Me.MaskValidDate.Name = "MaskValidDate"
        Me.MSHFLEXBATCH.Name = "MSHFLEXBATCH"
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.MSHFlexGrid3.Name = "MSHFlexGrid3"
        Me.MSHFlexList.Name = "MSHFlexList"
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
        Me.Text19.Name = "Text19"
        Me.Text20.Name = "Text20"
        Me.Text41.Name = "Text41"
        Me.txtBatch.Name = "txtBatch"
        Me.txtBatchToPrint2.Name = "txtBatchToPrint2"
        Me.txtCind.Name = "txtCind"
        Me.txtDisc.Name = "txtDisc"
        Me.txtDiscAmt.Name = "txtDiscAmt"
        Me.txtFactoryname.Name = "txtFactoryname"
        Me.txtFactoryno.Name = "txtFactoryno"
        Me.txtFromDt.Name = "txtFromDt"
        Me.txtLrNo.Name = "txtLrNo"
        Me.txtManualNo.Name = "txtManualNo"
        Me.TxtMrp.Name = "TxtMrp"
        Me.txtMUnitShow.Name = "txtMUnitShow"
        Me.txtNetAmt.Name = "txtNetAmt"
        Me.txtNetRate.Name = "txtNetRate"
        Me.txtOrgRate.Name = "txtOrgRate"
        Me.txtParty.Name = "txtParty"
        Me.txtPartyNo.Name = "txtPartyNo"
        Me.txtPDisc.Name = "txtPDisc"
        Me.txtpno.Name = "txtpno"
        Me.txtPrdName.Name = "txtPrdName"
        Me.txtProdPos.Name = "txtProdPos"
        Me.txtPTax.Name = "txtPTax"
        Me.txtRounded.Name = "txtRounded"
        Me.txtScheme.Name = "txtScheme"
        Me.txtStripBoxLocation.Name = "txtStripBoxLocation"
        Me.txtTaxAmt.Name = "txtTaxAmt"
        Me.txtThrough.Name = "txtThrough"
        Me.txtToDt.Name = "txtToDt"
        Me.txtVehiclename.Name = "txtVehiclename"
        Me.txtvehicleno.Name = "txtvehicleno"
        Me._Frame1_2.Name = "_Frame1_2"
        Me._Frame1_3.Name = "_Frame1_3"
        Me._lblPrdName_0.Name = "_lblPrdName_0"
        Me.txtDiscCommon_0.Name = "txtDiscCommon_0"
        Me.txtDiscCommon_1.Name = "txtDiscCommon_1"
        Me.txtDiscCommon_2.Name = "txtDiscCommon_2"
        Me.txtDiscCommon_3.Name = "txtDiscCommon_3"
        Me.txtDiscCommon_4.Name = "txtDiscCommon_4"
        Me.txtDiscCommon_5.Name = "txtDiscCommon_5"
        Me.txtDiscCommon_6.Name = "txtDiscCommon_6"
        Me.txtDiscCommon_7.Name = "txtDiscCommon_7"
        Me.txtDiscCommon_8.Name = "txtDiscCommon_8"
        Me.txtDiscCommon_9.Name = "txtDiscCommon_9"
        Me.txtDiscCommon_10.Name = "txtDiscCommon_10"
        Me.txtDiscCommon_11.Name = "txtDiscCommon_11"
        Me.txtDiscCommon_12.Name = "txtDiscCommon_12"
        Me.txtDiscCommon_13.Name = "txtDiscCommon_13"
        Me.txtDiscCommon_14.Name = "txtDiscCommon_14"
        Me.txtDiscCommon_15.Name = "txtDiscCommon_15"
        Me.chkBatchFlag.Text = "chkBatchFlag"
        Me.cmdAddlInfo.Text = "cmdAddlInfo"
        Me.Command2.Text = "Command2"
        Me.Command3.Text = "Command3"
        Me.PmsUCMultiUnit1.Visible = False
        Me.Frame5.Visible = False
        Me.Frame7.Visible = False
        Me.frameBatch.Visible = False
        Me.FramePrvPrd.Visible = False
        Me._Frame1_2.Visible = False
        Me._Frame1_3.Visible = False
        ' Plain layout: the entry controls six to a row, the grids full width below them.
        Dim entry() As System.Windows.Forms.Control = {Me.chkBatchFlag, Me.cmbTax, Me.cmdAddlInfo, Me.Combo1, Me.Combo3, Me.Combo5, Me.Command2, Me.Command3, Me.Label4, Me.Label20, Me.Label21, Me.Label22, Me.Label23, Me.Label54, Me.lblBatch, Me.lblmrp, Me.lblTotalQty, Me.lblUnitNo, Me.List1, Me.List2, Me.List3, Me.List4, Me.List5, Me.List6, Me.List7, Me.List8, Me.lstRelease, Me.MaskEdBox7, Me.MaskValidDate, Me.PmsUCMultiUnit1, Me.Text1, Me.Text2, Me.Text3, Me.Text4, Me.Text5, Me.Text6, Me.Text7, Me.Text8, Me.Text9, Me.Text10, Me.Text11, Me.Text12, Me.Text13, Me.Text14, Me.Text15, Me.Text19, Me.Text20, Me.Text41, Me.txtBatch, Me.txtBatchToPrint2, Me.txtCind, Me.txtDisc, Me.txtDiscAmt, Me.txtFactoryname, Me.txtFactoryno, Me.txtFromDt, Me.txtLrNo, Me.txtManualNo, Me.TxtMrp, Me.txtMUnitShow, Me.txtNetAmt, Me.txtNetRate, Me.txtOrgRate, Me.txtParty, Me.txtPartyNo, Me.txtPDisc, Me.txtpno, Me.txtPrdName, Me.txtProdPos, Me.txtPTax, Me.txtRounded, Me.txtScheme, Me.txtStripBoxLocation, Me.txtTaxAmt, Me.txtThrough, Me.txtToDt, Me.txtVehiclename, Me.txtvehicleno, Me._lblPrdName_0, Me.txtDiscCommon_0, Me.txtDiscCommon_1, Me.txtDiscCommon_2, Me.txtDiscCommon_3, Me.txtDiscCommon_4, Me.txtDiscCommon_5, Me.txtDiscCommon_6, Me.txtDiscCommon_7, Me.txtDiscCommon_8, Me.txtDiscCommon_9, Me.txtDiscCommon_10, Me.txtDiscCommon_11, Me.txtDiscCommon_12, Me.txtDiscCommon_13, Me.txtDiscCommon_14, Me.txtDiscCommon_15}
        For i As Integer = 0 To entry.Length - 1
            entry(i).SetBounds(8 + (i Mod 6) * 150, 8 + (i \ 6) * 26, 144, 22)
            entry(i).TabIndex = i
        Next
        Me.MSHFLEXBATCH.SetBounds(8, 610, 890, 180)
        Me.MSHFLEXBATCH.TabIndex = 96
        Me.MSHFlexGrid1.SetBounds(8, 796, 890, 180)
        Me.MSHFlexGrid1.TabIndex = 97
        Me.MSHFlexGrid3.SetBounds(8, 982, 890, 180)
        Me.MSHFlexGrid3.TabIndex = 98
        Me.MSHFlexList.SetBounds(8, 1168, 890, 180)
        Me.MSHFlexList.TabIndex = 99
        Me.Frame1.SetIndex(Me._Frame1_2, CType(2, Short))
        Me.Frame1.SetIndex(Me._Frame1_3, CType(3, Short))
        Me.lblPrdName.SetIndex(Me._lblPrdName_0, CType(0, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_0, CType(0, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_1, CType(1, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_2, CType(2, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_3, CType(3, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_4, CType(4, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_5, CType(5, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_6, CType(6, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_7, CType(7, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_8, CType(8, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_9, CType(9, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_10, CType(10, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_11, CType(11, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_12, CType(12, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_13, CType(13, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_14, CType(14, Short))
        Me.txtDiscCommon.SetIndex(Me.txtDiscCommon_15, CType(15, Short))
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(910, 1364)
        Me.Controls.AddRange(entry)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.frameBatch)
        Me.Controls.Add(Me.FramePrvPrd)
        Me.Controls.Add(Me.MSHFLEXBATCH)
        Me.Controls.Add(Me.MSHFlexGrid1)
        Me.Controls.Add(Me.MSHFlexGrid3)
        Me.Controls.Add(Me.MSHFlexList)
        Me.Controls.Add(Me._Frame1_2)
        Me.Controls.Add(Me._Frame1_3)
        Me.KeyPreview = True
        Me.Name = "Form6001"
        Me.Text = "Sale Order"
        CType(Me.MSHFLEXBATCH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Frame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblPrdName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDiscCommon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
