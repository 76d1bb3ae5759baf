<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Sk_FrmDistributionPara
    Inherits System.Windows.Forms.Form
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents billseriese_combo As System.Windows.Forms.ComboBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents default_checkbox As System.Windows.Forms.CheckBox
    Public WithEvents cmdAcptPara As System.Windows.Forms.Button
    Public WithEvents cmdDelete As System.Windows.Forms.Button
    Public WithEvents cmdCopy As System.Windows.Forms.Button
    Public WithEvents cmdList As System.Windows.Forms.Button
    Public WithEvents cmdClose As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Frame5 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents Frame5_11 As System.Windows.Forms.GroupBox
    Public WithEvents Frame6 As System.Windows.Forms.Panel
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MSHFlexGrid2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents TabControl1 As System.Windows.Forms.TabControl
    Public WithEvents TabParticulars As System.Windows.Forms.TabPage
    Public WithEvents TabSettings As System.Windows.Forms.TabPage
    Public WithEvents TabOptions As System.Windows.Forms.TabPage
    Public WithEvents TabLines As System.Windows.Forms.TabPage
    Public WithEvents ChkParticulars As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents TxtPrint As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtPos As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtSize As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtAlign As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtStyle As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtHeadLine As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtLine As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents TxtActualratesscheme As System.Windows.Forms.TextBox
    Public WithEvents TxtBeforeInvoicePrint As System.Windows.Forms.TextBox
    Public WithEvents TxtBottomStyle As System.Windows.Forms.TextBox
    Public WithEvents TxtBottomlinestyle As System.Windows.Forms.TextBox
    Public WithEvents TxtChallandateprint As System.Windows.Forms.TextBox
    Public WithEvents TxtChallannoprint As System.Windows.Forms.TextBox
    Public WithEvents TxtExpdateformat As System.Windows.Forms.TextBox
    Public WithEvents TxtExtraLines As System.Windows.Forms.TextBox
    Public WithEvents TxtFooterline As System.Windows.Forms.TextBox
    Public WithEvents TxtGrandtotalprint As System.Windows.Forms.TextBox
    Public WithEvents TxtHlinestyle As System.Windows.Forms.TextBox
    Public WithEvents TxtInWordsPosition As System.Windows.Forms.TextBox
    Public WithEvents TxtInvdateprint As System.Windows.Forms.TextBox
    Public WithEvents TxtInvnoprint As System.Windows.Forms.TextBox
    Public WithEvents TxtInvoicehead As System.Windows.Forms.TextBox
    Public WithEvents TxtLastLinespace As System.Windows.Forms.TextBox
    Public WithEvents TxtLastline As System.Windows.Forms.TextBox
    Public WithEvents TxtLessdisprint As System.Windows.Forms.TextBox
    Public WithEvents TxtNetRatePrintSize As System.Windows.Forms.TextBox
    Public WithEvents TxtOtheradjprint As System.Windows.Forms.TextBox
    Public WithEvents TxtPage2Pos As System.Windows.Forms.TextBox
    Public WithEvents TxtPage2PosLine As System.Windows.Forms.TextBox
    Public WithEvents TxtPageB_FText As System.Windows.Forms.TextBox
    Public WithEvents TxtPageBreakLine As System.Windows.Forms.TextBox
    Public WithEvents TxtPageBreakLineChar As System.Windows.Forms.TextBox
    Public WithEvents TxtPageBreakstyle As System.Windows.Forms.TextBox
    Public WithEvents TxtPageC_FText As System.Windows.Forms.TextBox
    Public WithEvents TxtPageend As System.Windows.Forms.TextBox
    Public WithEvents TxtPageheadersize As System.Windows.Forms.TextBox
    Public WithEvents TxtPagelength As System.Windows.Forms.TextBox
    Public WithEvents TxtPagewithoutheader As System.Windows.Forms.TextBox
    Public WithEvents TxtPheadetype As System.Windows.Forms.TextBox
    Public WithEvents TxtPrintmidstyle As System.Windows.Forms.TextBox
    Public WithEvents TxtProdCompType As System.Windows.Forms.TextBox
    Public WithEvents TxtProddispos As System.Windows.Forms.TextBox
    Public WithEvents TxtProdlinesize As System.Windows.Forms.TextBox
    Public WithEvents TxtProdlinespace As System.Windows.Forms.TextBox
    Public WithEvents TxtProductOrder As System.Windows.Forms.TextBox
    Public WithEvents TxtQtyFormat As System.Windows.Forms.TextBox
    Public WithEvents TxtQtyfreeLot As System.Windows.Forms.TextBox
    Public WithEvents TxtTaxtotalcol As System.Windows.Forms.TextBox
    Public WithEvents TxtTotalmidlinespace As System.Windows.Forms.TextBox
    Public WithEvents TxtVerticlelinesize As System.Windows.Forms.TextBox
    Public WithEvents Txtactualratecol As System.Windows.Forms.TextBox
    Public WithEvents Txtamountprint As System.Windows.Forms.TextBox
    Public WithEvents Txtbankprint As System.Windows.Forms.TextBox
    Public WithEvents Txtbstnoprint As System.Windows.Forms.TextBox
    Public WithEvents Txtcstnoprint As System.Windows.Forms.TextBox
    Public WithEvents Txtdisbyprodprint As System.Windows.Forms.TextBox
    Public WithEvents Txtdiscount1print As System.Windows.Forms.TextBox
    Public WithEvents Txtdiscount3print As System.Windows.Forms.TextBox
    Public WithEvents Txtdiscount4print As System.Windows.Forms.TextBox
    Public WithEvents Txtdiscount5print As System.Windows.Forms.TextBox
    Public WithEvents Txtdlnoprint As System.Windows.Forms.TextBox
    Public WithEvents TxtexpToprintformat As System.Windows.Forms.TextBox
    Public WithEvents Txtfootersize As System.Windows.Forms.TextBox
    Public WithEvents Txtfrieghtpaidprint As System.Windows.Forms.TextBox
    Public WithEvents Txtheadersize As System.Windows.Forms.TextBox
    Public WithEvents Txtintimationprint As System.Windows.Forms.TextBox
    Public WithEvents Txtintimationtype As System.Windows.Forms.TextBox
    Public WithEvents Txtinvoiceprintno As System.Windows.Forms.TextBox
    Public WithEvents Txtlrdateprint As System.Windows.Forms.TextBox
    Public WithEvents Txtlrnoprint As System.Windows.Forms.TextBox
    Public WithEvents Txtnetdisvalueprint As System.Windows.Forms.TextBox
    Public WithEvents Txtnetpayableprint As System.Windows.Forms.TextBox
    Public WithEvents Txtnoofcaseprint As System.Windows.Forms.TextBox
    Public WithEvents Txtnoofitemcol As System.Windows.Forms.TextBox
    Public WithEvents Txtnoofitemprint As System.Windows.Forms.TextBox
    Public WithEvents Txtorderdateprint As System.Windows.Forms.TextBox
    Public WithEvents Txtordernoprint As System.Windows.Forms.TextBox
    Public WithEvents Txtpagetotal As System.Windows.Forms.TextBox
    Public WithEvents Txtpartynameprint As System.Windows.Forms.TextBox
    Public WithEvents Txtpartynameprintsize As System.Windows.Forms.TextBox
    Public WithEvents Txtrdpermitprint As System.Windows.Forms.TextBox
    Public WithEvents Txtremarksprint As System.Windows.Forms.TextBox
    Public WithEvents Txtremarksstyle As System.Windows.Forms.TextBox
    Public WithEvents Txtroundedoffprint As System.Windows.Forms.TextBox
    Public WithEvents Txtthroughprint As System.Windows.Forms.TextBox
    Public WithEvents Txttotalvaluepos As System.Windows.Forms.TextBox
    Public WithEvents txtdiscount2print As System.Windows.Forms.TextBox
    Public WithEvents ChkAmounttotal As System.Windows.Forms.CheckBox
    Public WithEvents ChkCustomheader As System.Windows.Forms.CheckBox
    Public WithEvents ChkDisALprint As System.Windows.Forms.CheckBox
    Public WithEvents ChkDiscount1printon As System.Windows.Forms.CheckBox
    Public WithEvents ChkDiscount1printper As System.Windows.Forms.CheckBox
    Public WithEvents ChkDiscountbeforetax As System.Windows.Forms.CheckBox
    Public WithEvents ChkDiscounttotal As System.Windows.Forms.CheckBox
    Public WithEvents ChkForcompany As System.Windows.Forms.CheckBox
    Public WithEvents ChkFulladdress As System.Windows.Forms.CheckBox
    Public WithEvents ChkLessnetpayable As System.Windows.Forms.CheckBox
    Public WithEvents ChkMultimrp As System.Windows.Forms.CheckBox
    Public WithEvents ChkPage2 As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrintCreditAdj As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrintoutstandings As System.Windows.Forms.CheckBox
    Public WithEvents ChkPrintpaymentAdj As System.Windows.Forms.CheckBox
    Public WithEvents ChkProductheader As System.Windows.Forms.CheckBox
    Public WithEvents ChkProductmultiline As System.Windows.Forms.CheckBox
    Public WithEvents ChkQtywithpack As System.Windows.Forms.CheckBox
    Public WithEvents ChkSubtotalproddiscount As System.Windows.Forms.CheckBox
    Public WithEvents ChkTaxtotal As System.Windows.Forms.CheckBox
    Public WithEvents ChkTotalQty As System.Windows.Forms.CheckBox
    Public WithEvents Chkactualcases As System.Windows.Forms.CheckBox
    Public WithEvents Chkamountontax As System.Windows.Forms.CheckBox
    Public WithEvents Chkcasecalculation As System.Windows.Forms.CheckBox
    Public WithEvents Chkcashcredit As System.Windows.Forms.CheckBox
    Public WithEvents Chkcompanyhead As System.Windows.Forms.CheckBox
    Public WithEvents Chkcompheadapp As System.Windows.Forms.CheckBox
    Public WithEvents Chkcustomfooter As System.Windows.Forms.CheckBox
    Public WithEvents Chkheadrefby As System.Windows.Forms.CheckBox
    Public WithEvents Chkhline As System.Windows.Forms.CheckBox
    Public WithEvents Chkmrptotalwithfree As System.Windows.Forms.CheckBox
    Public WithEvents Chknettotal As System.Windows.Forms.CheckBox
    Public WithEvents ChknetwithoutRS As System.Windows.Forms.CheckBox
    Public WithEvents Chkprinttaxtype As System.Windows.Forms.CheckBox
    Public WithEvents Chkprivatemarkauto As System.Windows.Forms.CheckBox
    Public WithEvents Chksubtotalcashdiscount As System.Windows.Forms.CheckBox
    Public WithEvents Chksubtotaltax As System.Windows.Forms.CheckBox
    Public WithEvents Chksubtotaltot As System.Windows.Forms.CheckBox
    Public WithEvents Chktotalcases As System.Windows.Forms.CheckBox
    Public WithEvents Chktotalfree As System.Windows.Forms.CheckBox
    Public WithEvents ChkverticleLine As System.Windows.Forms.CheckBox
    Public WithEvents EhkEOE As System.Windows.Forms.CheckBox
    Public WithEvents Subtotalotheradj As System.Windows.Forms.CheckBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Combo1 = New System.Windows.Forms.ComboBox()
        Me.billseriese_combo = New System.Windows.Forms.ComboBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.default_checkbox = New System.Windows.Forms.CheckBox()
        Me.cmdAcptPara = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.cmdList = New System.Windows.Forms.Button()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Frame5_11 = New System.Windows.Forms.GroupBox()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.MSHFlexGrid1 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.MSHFlexGrid2 = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabParticulars = New System.Windows.Forms.TabPage()
        Me.TabSettings = New System.Windows.Forms.TabPage()
        Me.TabOptions = New System.Windows.Forms.TabPage()
        Me.TabLines = New System.Windows.Forms.TabPage()
        Me.TxtActualratesscheme = New System.Windows.Forms.TextBox()
        Me.TxtBeforeInvoicePrint = New System.Windows.Forms.TextBox()
        Me.TxtBottomStyle = New System.Windows.Forms.TextBox()
        Me.TxtBottomlinestyle = New System.Windows.Forms.TextBox()
        Me.TxtChallandateprint = New System.Windows.Forms.TextBox()
        Me.TxtChallannoprint = New System.Windows.Forms.TextBox()
        Me.TxtExpdateformat = New System.Windows.Forms.TextBox()
        Me.TxtExtraLines = New System.Windows.Forms.TextBox()
        Me.TxtFooterline = New System.Windows.Forms.TextBox()
        Me.TxtGrandtotalprint = New System.Windows.Forms.TextBox()
        Me.TxtHlinestyle = New System.Windows.Forms.TextBox()
        Me.TxtInWordsPosition = New System.Windows.Forms.TextBox()
        Me.TxtInvdateprint = New System.Windows.Forms.TextBox()
        Me.TxtInvnoprint = New System.Windows.Forms.TextBox()
        Me.TxtInvoicehead = New System.Windows.Forms.TextBox()
        Me.TxtLastLinespace = New System.Windows.Forms.TextBox()
        Me.TxtLastline = New System.Windows.Forms.TextBox()
        Me.TxtLessdisprint = New System.Windows.Forms.TextBox()
        Me.TxtNetRatePrintSize = New System.Windows.Forms.TextBox()
        Me.TxtOtheradjprint = New System.Windows.Forms.TextBox()
        Me.TxtPage2Pos = New System.Windows.Forms.TextBox()
        Me.TxtPage2PosLine = New System.Windows.Forms.TextBox()
        Me.TxtPageB_FText = New System.Windows.Forms.TextBox()
        Me.TxtPageBreakLine = New System.Windows.Forms.TextBox()
        Me.TxtPageBreakLineChar = New System.Windows.Forms.TextBox()
        Me.TxtPageBreakstyle = New System.Windows.Forms.TextBox()
        Me.TxtPageC_FText = New System.Windows.Forms.TextBox()
        Me.TxtPageend = New System.Windows.Forms.TextBox()
        Me.TxtPageheadersize = New System.Windows.Forms.TextBox()
        Me.TxtPagelength = New System.Windows.Forms.TextBox()
        Me.TxtPagewithoutheader = New System.Windows.Forms.TextBox()
        Me.TxtPheadetype = New System.Windows.Forms.TextBox()
        Me.TxtPrintmidstyle = New System.Windows.Forms.TextBox()
        Me.TxtProdCompType = New System.Windows.Forms.TextBox()
        Me.TxtProddispos = New System.Windows.Forms.TextBox()
        Me.TxtProdlinesize = New System.Windows.Forms.TextBox()
        Me.TxtProdlinespace = New System.Windows.Forms.TextBox()
        Me.TxtProductOrder = New System.Windows.Forms.TextBox()
        Me.TxtQtyFormat = New System.Windows.Forms.TextBox()
        Me.TxtQtyfreeLot = New System.Windows.Forms.TextBox()
        Me.TxtTaxtotalcol = New System.Windows.Forms.TextBox()
        Me.TxtTotalmidlinespace = New System.Windows.Forms.TextBox()
        Me.TxtVerticlelinesize = New System.Windows.Forms.TextBox()
        Me.Txtactualratecol = New System.Windows.Forms.TextBox()
        Me.Txtamountprint = New System.Windows.Forms.TextBox()
        Me.Txtbankprint = New System.Windows.Forms.TextBox()
        Me.Txtbstnoprint = New System.Windows.Forms.TextBox()
        Me.Txtcstnoprint = New System.Windows.Forms.TextBox()
        Me.Txtdisbyprodprint = New System.Windows.Forms.TextBox()
        Me.Txtdiscount1print = New System.Windows.Forms.TextBox()
        Me.Txtdiscount3print = New System.Windows.Forms.TextBox()
        Me.Txtdiscount4print = New System.Windows.Forms.TextBox()
        Me.Txtdiscount5print = New System.Windows.Forms.TextBox()
        Me.Txtdlnoprint = New System.Windows.Forms.TextBox()
        Me.TxtexpToprintformat = New System.Windows.Forms.TextBox()
        Me.Txtfootersize = New System.Windows.Forms.TextBox()
        Me.Txtfrieghtpaidprint = New System.Windows.Forms.TextBox()
        Me.Txtheadersize = New System.Windows.Forms.TextBox()
        Me.Txtintimationprint = New System.Windows.Forms.TextBox()
        Me.Txtintimationtype = New System.Windows.Forms.TextBox()
        Me.Txtinvoiceprintno = New System.Windows.Forms.TextBox()
        Me.Txtlrdateprint = New System.Windows.Forms.TextBox()
        Me.Txtlrnoprint = New System.Windows.Forms.TextBox()
        Me.Txtnetdisvalueprint = New System.Windows.Forms.TextBox()
        Me.Txtnetpayableprint = New System.Windows.Forms.TextBox()
        Me.Txtnoofcaseprint = New System.Windows.Forms.TextBox()
        Me.Txtnoofitemcol = New System.Windows.Forms.TextBox()
        Me.Txtnoofitemprint = New System.Windows.Forms.TextBox()
        Me.Txtorderdateprint = New System.Windows.Forms.TextBox()
        Me.Txtordernoprint = New System.Windows.Forms.TextBox()
        Me.Txtpagetotal = New System.Windows.Forms.TextBox()
        Me.Txtpartynameprint = New System.Windows.Forms.TextBox()
        Me.Txtpartynameprintsize = New System.Windows.Forms.TextBox()
        Me.Txtrdpermitprint = New System.Windows.Forms.TextBox()
        Me.Txtremarksprint = New System.Windows.Forms.TextBox()
        Me.Txtremarksstyle = New System.Windows.Forms.TextBox()
        Me.Txtroundedoffprint = New System.Windows.Forms.TextBox()
        Me.Txtthroughprint = New System.Windows.Forms.TextBox()
        Me.Txttotalvaluepos = New System.Windows.Forms.TextBox()
        Me.txtdiscount2print = New System.Windows.Forms.TextBox()
        Me.ChkAmounttotal = New System.Windows.Forms.CheckBox()
        Me.ChkCustomheader = New System.Windows.Forms.CheckBox()
        Me.ChkDisALprint = New System.Windows.Forms.CheckBox()
        Me.ChkDiscount1printon = New System.Windows.Forms.CheckBox()
        Me.ChkDiscount1printper = New System.Windows.Forms.CheckBox()
        Me.ChkDiscountbeforetax = New System.Windows.Forms.CheckBox()
        Me.ChkDiscounttotal = New System.Windows.Forms.CheckBox()
        Me.ChkForcompany = New System.Windows.Forms.CheckBox()
        Me.ChkFulladdress = New System.Windows.Forms.CheckBox()
        Me.ChkLessnetpayable = New System.Windows.Forms.CheckBox()
        Me.ChkMultimrp = New System.Windows.Forms.CheckBox()
        Me.ChkPage2 = New System.Windows.Forms.CheckBox()
        Me.ChkPrintCreditAdj = New System.Windows.Forms.CheckBox()
        Me.ChkPrintoutstandings = New System.Windows.Forms.CheckBox()
        Me.ChkPrintpaymentAdj = New System.Windows.Forms.CheckBox()
        Me.ChkProductheader = New System.Windows.Forms.CheckBox()
        Me.ChkProductmultiline = New System.Windows.Forms.CheckBox()
        Me.ChkQtywithpack = New System.Windows.Forms.CheckBox()
        Me.ChkSubtotalproddiscount = New System.Windows.Forms.CheckBox()
        Me.ChkTaxtotal = New System.Windows.Forms.CheckBox()
        Me.ChkTotalQty = New System.Windows.Forms.CheckBox()
        Me.Chkactualcases = New System.Windows.Forms.CheckBox()
        Me.Chkamountontax = New System.Windows.Forms.CheckBox()
        Me.Chkcasecalculation = New System.Windows.Forms.CheckBox()
        Me.Chkcashcredit = New System.Windows.Forms.CheckBox()
        Me.Chkcompanyhead = New System.Windows.Forms.CheckBox()
        Me.Chkcompheadapp = New System.Windows.Forms.CheckBox()
        Me.Chkcustomfooter = New System.Windows.Forms.CheckBox()
        Me.Chkheadrefby = New System.Windows.Forms.CheckBox()
        Me.Chkhline = New System.Windows.Forms.CheckBox()
        Me.Chkmrptotalwithfree = New System.Windows.Forms.CheckBox()
        Me.Chknettotal = New System.Windows.Forms.CheckBox()
        Me.ChknetwithoutRS = New System.Windows.Forms.CheckBox()
        Me.Chkprinttaxtype = New System.Windows.Forms.CheckBox()
        Me.Chkprivatemarkauto = New System.Windows.Forms.CheckBox()
        Me.Chksubtotalcashdiscount = New System.Windows.Forms.CheckBox()
        Me.Chksubtotaltax = New System.Windows.Forms.CheckBox()
        Me.Chksubtotaltot = New System.Windows.Forms.CheckBox()
        Me.Chktotalcases = New System.Windows.Forms.CheckBox()
        Me.Chktotalfree = New System.Windows.Forms.CheckBox()
        Me.ChkverticleLine = New System.Windows.Forms.CheckBox()
        Me.EhkEOE = New System.Windows.Forms.CheckBox()
        Me.Subtotalotheradj = New System.Windows.Forms.CheckBox()
        Me.Frame5 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.ChkParticulars = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.TxtPrint = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TxtPos = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TxtSize = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TxtAlign = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TxtStyle = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TxtHeadLine = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TxtLine = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Record Name"
        Me.Controls.Add(Me.Label1)
        Me.Text1.Location = New System.Drawing.Point(90, 8)
        Me.Text1.Size = New System.Drawing.Size(200, 20)
        Me.Text1.Name = "Text1"
        Me.Controls.Add(Me.Text1)
        Me.Text2.Location = New System.Drawing.Point(296, 8)
        Me.Text2.Size = New System.Drawing.Size(10, 20)
        Me.Text2.Name = "Text2"
        Me.Text2.Visible = False
        Me.Controls.Add(Me.Text2)
        Me.Check1.Location = New System.Drawing.Point(300, 9)
        Me.Check1.Size = New System.Drawing.Size(110, 18)
        Me.Check1.Name = "Check1"
        Me.Check1.Text = "Rename Record"
        Me.Controls.Add(Me.Check1)
        Me.Label2.Location = New System.Drawing.Point(416, 11)
        Me.Label2.Size = New System.Drawing.Size(66, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "Bill Series"
        Me.Controls.Add(Me.Label2)
        Me.billseriese_combo.Location = New System.Drawing.Point(484, 8)
        Me.billseriese_combo.Size = New System.Drawing.Size(130, 21)
        Me.billseriese_combo.Name = "billseriese_combo"
        Me.Controls.Add(Me.billseriese_combo)
        Me.default_checkbox.Location = New System.Drawing.Point(620, 9)
        Me.default_checkbox.Size = New System.Drawing.Size(80, 18)
        Me.default_checkbox.Name = "default_checkbox"
        Me.default_checkbox.Text = "Default"
        Me.Controls.Add(Me.default_checkbox)
        Me.Check4.Location = New System.Drawing.Point(704, 9)
        Me.Check4.Size = New System.Drawing.Size(150, 18)
        Me.Check4.Name = "Check4"
        Me.Check4.Text = "Save Extra Particulars"
        Me.Check4.Checked = True
        Me.Controls.Add(Me.Check4)
        Me.Frame1.Location = New System.Drawing.Point(4, 34)
        Me.Frame1.Size = New System.Drawing.Size(992, 470)
        Me.Frame1.Name = "Frame1"
        Me.Controls.Add(Me.Frame1)
        Me.TabControl1.Location = New System.Drawing.Point(6, 14)
        Me.TabControl1.Size = New System.Drawing.Size(980, 450)
        Me.TabControl1.Name = "TabControl1"
        Me.Frame1.Controls.Add(Me.TabControl1)
        Me.TabParticulars.Name = "TabParticulars"
        Me.TabParticulars.Text = "Particulars"
        Me.TabParticulars.AutoScroll = True
        Me.TabControl1.Controls.Add(Me.TabParticulars)
        Me.TabSettings.Name = "TabSettings"
        Me.TabSettings.Text = "Settings"
        Me.TabSettings.AutoScroll = True
        Me.TabControl1.Controls.Add(Me.TabSettings)
        Me.TabOptions.Name = "TabOptions"
        Me.TabOptions.Text = "Options"
        Me.TabOptions.AutoScroll = True
        Me.TabControl1.Controls.Add(Me.TabOptions)
        Me.TabLines.Name = "TabLines"
        Me.TabLines.Text = "Head / Foot Lines"
        Me.TabLines.AutoScroll = True
        Me.TabControl1.Controls.Add(Me.TabLines)
        Me.Frame5_11.Location = New System.Drawing.Point(4, -4)
        Me.Frame5_11.Size = New System.Drawing.Size(992, 441)
        Me.Frame5_11.Name = "Frame5_11"
        Me.Frame1.Controls.Add(Me.Frame5_11)
        Me.Frame5.SetIndex(Me.Frame5_11, CType(11, Short))
        Me.MSHFlexGrid1.Location = New System.Drawing.Point(7, 10)
        Me.MSHFlexGrid1.Size = New System.Drawing.Size(976, 410)
        Me.MSHFlexGrid1.Name = "MSHFlexGrid1"
        Me.Frame5_11.Controls.Add(Me.MSHFlexGrid1)
        Me.Label16.Location = New System.Drawing.Point(7, 427)
        Me.Label16.Size = New System.Drawing.Size(600, 12)
        Me.Label16.Name = "Label16"
        Me.Frame5_11.Controls.Add(Me.Label16)
        Dim PartNames() As String = "Sno|Product|ProductCode|Mfg|Packing|Mrp|SaleRate|TradeRate|InstRate|NetSaleRate|Excise|MfgDate|ExpDate|Rack|Batch|BatchTo|Qty|Free|RplQty|PackQty|TaxRate|DiscountRate|AmountRate|Godown|DiscountRsQty|DiscountRs|DisForNet|FreeAmt|Leakage|Short|Cases|PackInv|MrpTotal|TRateAmount|TradeDisAmt|TradeDiscount|PrivateMark|TotQty|DSize|DiscountAmount|TaxAmount|NetSaleAmount|Asm|Msr|DueDate|FlatRate|InterestDiscountBill|Weight|ProdComp|MarginAmt|DisPerTot|Composition|TotMarginAmt|ExpToPrint".Split("|"c)
        For i As Short = 0 To 53
            Dim Y As Integer = 6 + (i Mod 27) * 24, X As Integer = If(i < 27, 4, 484)
            Dim Chk As New System.Windows.Forms.CheckBox()
            Chk.Location = New System.Drawing.Point(X, Y)
            Chk.Size = New System.Drawing.Size(150, 20)
            Chk.Text = PartNames(i)
            Me.TabParticulars.Controls.Add(Chk)
            Me.ChkParticulars.SetIndex(Chk, i)
            Dim Arr() As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray = {Me.TxtPrint, Me.TxtPos, Me.TxtSize, Me.TxtAlign, Me.TxtStyle}
            For k As Integer = 0 To 4
                Dim Txt As New System.Windows.Forms.TextBox()
                Txt.Location = New System.Drawing.Point(X + If(k = 0, 154, 200 + k * 52), Y)
                Txt.Size = New System.Drawing.Size(If(k = 0, 96, 48), 20)
                Me.TabParticulars.Controls.Add(Txt)
                Arr(k).SetIndex(Txt, i)
            Next k
        Next i
        For i As Short = 0 To 24
            Dim Txt As New System.Windows.Forms.TextBox()
            Txt.Location = New System.Drawing.Point(If(i < 10, 70, 540), 6 + (If(i < 10, i, i - 10)) * 24)
            Txt.Size = New System.Drawing.Size(400, 20)
            Me.TabLines.Controls.Add(Txt)
            Dim Lbl As New System.Windows.Forms.Label()
            Lbl.Location = New System.Drawing.Point(Txt.Left - 66, Txt.Top + 3)
            Lbl.Size = New System.Drawing.Size(64, 16)
            Lbl.Text = If(i < 10, "Head " & (i + 1), "Line " & (i - 9))
            Me.TabLines.Controls.Add(Lbl)
            If i < 10 Then Me.TxtHeadLine.SetIndex(Txt, i) Else Me.TxtLine.SetIndex(Txt, CShort(i - 10))
        Next i
        Me.MSHFlexGrid2.Location = New System.Drawing.Point(4, 370)
        Me.MSHFlexGrid2.Size = New System.Drawing.Size(960, 60)
        Me.MSHFlexGrid2.Name = "MSHFlexGrid2"
        Me.TabLines.Controls.Add(Me.MSHFlexGrid2)
        Me.TxtActualratesscheme.Name = "TxtActualratesscheme"
        Me.TxtBeforeInvoicePrint.Name = "TxtBeforeInvoicePrint"
        Me.TxtBottomStyle.Name = "TxtBottomStyle"
        Me.TxtBottomlinestyle.Name = "TxtBottomlinestyle"
        Me.TxtChallandateprint.Name = "TxtChallandateprint"
        Me.TxtChallannoprint.Name = "TxtChallannoprint"
        Me.TxtExpdateformat.Name = "TxtExpdateformat"
        Me.TxtExtraLines.Name = "TxtExtraLines"
        Me.TxtFooterline.Name = "TxtFooterline"
        Me.TxtGrandtotalprint.Name = "TxtGrandtotalprint"
        Me.TxtHlinestyle.Name = "TxtHlinestyle"
        Me.TxtInWordsPosition.Name = "TxtInWordsPosition"
        Me.TxtInvdateprint.Name = "TxtInvdateprint"
        Me.TxtInvnoprint.Name = "TxtInvnoprint"
        Me.TxtInvoicehead.Name = "TxtInvoicehead"
        Me.TxtLastLinespace.Name = "TxtLastLinespace"
        Me.TxtLastline.Name = "TxtLastline"
        Me.TxtLessdisprint.Name = "TxtLessdisprint"
        Me.TxtNetRatePrintSize.Name = "TxtNetRatePrintSize"
        Me.TxtOtheradjprint.Name = "TxtOtheradjprint"
        Me.TxtPage2Pos.Name = "TxtPage2Pos"
        Me.TxtPage2PosLine.Name = "TxtPage2PosLine"
        Me.TxtPageB_FText.Name = "TxtPageB_FText"
        Me.TxtPageBreakLine.Name = "TxtPageBreakLine"
        Me.TxtPageBreakLineChar.Name = "TxtPageBreakLineChar"
        Me.TxtPageBreakstyle.Name = "TxtPageBreakstyle"
        Me.TxtPageC_FText.Name = "TxtPageC_FText"
        Me.TxtPageend.Name = "TxtPageend"
        Me.TxtPageheadersize.Name = "TxtPageheadersize"
        Me.TxtPagelength.Name = "TxtPagelength"
        Me.TxtPagewithoutheader.Name = "TxtPagewithoutheader"
        Me.TxtPheadetype.Name = "TxtPheadetype"
        Me.TxtPrintmidstyle.Name = "TxtPrintmidstyle"
        Me.TxtProdCompType.Name = "TxtProdCompType"
        Me.TxtProddispos.Name = "TxtProddispos"
        Me.TxtProdlinesize.Name = "TxtProdlinesize"
        Me.TxtProdlinespace.Name = "TxtProdlinespace"
        Me.TxtProductOrder.Name = "TxtProductOrder"
        Me.TxtQtyFormat.Name = "TxtQtyFormat"
        Me.TxtQtyfreeLot.Name = "TxtQtyfreeLot"
        Me.TxtTaxtotalcol.Name = "TxtTaxtotalcol"
        Me.TxtTotalmidlinespace.Name = "TxtTotalmidlinespace"
        Me.TxtVerticlelinesize.Name = "TxtVerticlelinesize"
        Me.Txtactualratecol.Name = "Txtactualratecol"
        Me.Txtamountprint.Name = "Txtamountprint"
        Me.Txtbankprint.Name = "Txtbankprint"
        Me.Txtbstnoprint.Name = "Txtbstnoprint"
        Me.Txtcstnoprint.Name = "Txtcstnoprint"
        Me.Txtdisbyprodprint.Name = "Txtdisbyprodprint"
        Me.Txtdiscount1print.Name = "Txtdiscount1print"
        Me.Txtdiscount3print.Name = "Txtdiscount3print"
        Me.Txtdiscount4print.Name = "Txtdiscount4print"
        Me.Txtdiscount5print.Name = "Txtdiscount5print"
        Me.Txtdlnoprint.Name = "Txtdlnoprint"
        Me.TxtexpToprintformat.Name = "TxtexpToprintformat"
        Me.Txtfootersize.Name = "Txtfootersize"
        Me.Txtfrieghtpaidprint.Name = "Txtfrieghtpaidprint"
        Me.Txtheadersize.Name = "Txtheadersize"
        Me.Txtintimationprint.Name = "Txtintimationprint"
        Me.Txtintimationtype.Name = "Txtintimationtype"
        Me.Txtinvoiceprintno.Name = "Txtinvoiceprintno"
        Me.Txtlrdateprint.Name = "Txtlrdateprint"
        Me.Txtlrnoprint.Name = "Txtlrnoprint"
        Me.Txtnetdisvalueprint.Name = "Txtnetdisvalueprint"
        Me.Txtnetpayableprint.Name = "Txtnetpayableprint"
        Me.Txtnoofcaseprint.Name = "Txtnoofcaseprint"
        Me.Txtnoofitemcol.Name = "Txtnoofitemcol"
        Me.Txtnoofitemprint.Name = "Txtnoofitemprint"
        Me.Txtorderdateprint.Name = "Txtorderdateprint"
        Me.Txtordernoprint.Name = "Txtordernoprint"
        Me.Txtpagetotal.Name = "Txtpagetotal"
        Me.Txtpartynameprint.Name = "Txtpartynameprint"
        Me.Txtpartynameprintsize.Name = "Txtpartynameprintsize"
        Me.Txtrdpermitprint.Name = "Txtrdpermitprint"
        Me.Txtremarksprint.Name = "Txtremarksprint"
        Me.Txtremarksstyle.Name = "Txtremarksstyle"
        Me.Txtroundedoffprint.Name = "Txtroundedoffprint"
        Me.Txtthroughprint.Name = "Txtthroughprint"
        Me.Txttotalvaluepos.Name = "Txttotalvaluepos"
        Me.txtdiscount2print.Name = "txtdiscount2print"
        Me.ChkAmounttotal.Name = "ChkAmounttotal"
        Me.ChkCustomheader.Name = "ChkCustomheader"
        Me.ChkDisALprint.Name = "ChkDisALprint"
        Me.ChkDiscount1printon.Name = "ChkDiscount1printon"
        Me.ChkDiscount1printper.Name = "ChkDiscount1printper"
        Me.ChkDiscountbeforetax.Name = "ChkDiscountbeforetax"
        Me.ChkDiscounttotal.Name = "ChkDiscounttotal"
        Me.ChkForcompany.Name = "ChkForcompany"
        Me.ChkFulladdress.Name = "ChkFulladdress"
        Me.ChkLessnetpayable.Name = "ChkLessnetpayable"
        Me.ChkMultimrp.Name = "ChkMultimrp"
        Me.ChkPage2.Name = "ChkPage2"
        Me.ChkPrintCreditAdj.Name = "ChkPrintCreditAdj"
        Me.ChkPrintoutstandings.Name = "ChkPrintoutstandings"
        Me.ChkPrintpaymentAdj.Name = "ChkPrintpaymentAdj"
        Me.ChkProductheader.Name = "ChkProductheader"
        Me.ChkProductmultiline.Name = "ChkProductmultiline"
        Me.ChkQtywithpack.Name = "ChkQtywithpack"
        Me.ChkSubtotalproddiscount.Name = "ChkSubtotalproddiscount"
        Me.ChkTaxtotal.Name = "ChkTaxtotal"
        Me.ChkTotalQty.Name = "ChkTotalQty"
        Me.Chkactualcases.Name = "Chkactualcases"
        Me.Chkamountontax.Name = "Chkamountontax"
        Me.Chkcasecalculation.Name = "Chkcasecalculation"
        Me.Chkcashcredit.Name = "Chkcashcredit"
        Me.Chkcompanyhead.Name = "Chkcompanyhead"
        Me.Chkcompheadapp.Name = "Chkcompheadapp"
        Me.Chkcustomfooter.Name = "Chkcustomfooter"
        Me.Chkheadrefby.Name = "Chkheadrefby"
        Me.Chkhline.Name = "Chkhline"
        Me.Chkmrptotalwithfree.Name = "Chkmrptotalwithfree"
        Me.Chknettotal.Name = "Chknettotal"
        Me.ChknetwithoutRS.Name = "ChknetwithoutRS"
        Me.Chkprinttaxtype.Name = "Chkprinttaxtype"
        Me.Chkprivatemarkauto.Name = "Chkprivatemarkauto"
        Me.Chksubtotalcashdiscount.Name = "Chksubtotalcashdiscount"
        Me.Chksubtotaltax.Name = "Chksubtotaltax"
        Me.Chksubtotaltot.Name = "Chksubtotaltot"
        Me.Chktotalcases.Name = "Chktotalcases"
        Me.Chktotalfree.Name = "Chktotalfree"
        Me.ChkverticleLine.Name = "ChkverticleLine"
        Me.EhkEOE.Name = "EhkEOE"
        Me.Subtotalotheradj.Name = "Subtotalotheradj"
        Dim SetBoxes() As System.Windows.Forms.TextBox = {Me.TxtActualratesscheme, Me.TxtBeforeInvoicePrint, Me.TxtBottomStyle, Me.TxtBottomlinestyle, Me.TxtChallandateprint, Me.TxtChallannoprint, Me.TxtExpdateformat, Me.TxtExtraLines, Me.TxtFooterline, Me.TxtGrandtotalprint, Me.TxtHlinestyle, Me.TxtInWordsPosition, Me.TxtInvdateprint, Me.TxtInvnoprint, Me.TxtInvoicehead, Me.TxtLastLinespace, Me.TxtLastline, Me.TxtLessdisprint, Me.TxtNetRatePrintSize, Me.TxtOtheradjprint, Me.TxtPage2Pos, Me.TxtPage2PosLine, Me.TxtPageB_FText, Me.TxtPageBreakLine, Me.TxtPageBreakLineChar, Me.TxtPageBreakstyle, Me.TxtPageC_FText, Me.TxtPageend, Me.TxtPageheadersize, Me.TxtPagelength, Me.TxtPagewithoutheader, Me.TxtPheadetype, Me.TxtPrintmidstyle, Me.TxtProdCompType, Me.TxtProddispos, Me.TxtProdlinesize, Me.TxtProdlinespace, Me.TxtProductOrder, Me.TxtQtyFormat, Me.TxtQtyfreeLot, Me.TxtTaxtotalcol, Me.TxtTotalmidlinespace, Me.TxtVerticlelinesize, Me.Txtactualratecol, Me.Txtamountprint, Me.Txtbankprint, Me.Txtbstnoprint, Me.Txtcstnoprint, Me.Txtdisbyprodprint, Me.Txtdiscount1print, Me.Txtdiscount3print, Me.Txtdiscount4print, Me.Txtdiscount5print, Me.Txtdlnoprint, Me.TxtexpToprintformat, Me.Txtfootersize, Me.Txtfrieghtpaidprint, Me.Txtheadersize, Me.Txtintimationprint, Me.Txtintimationtype, Me.Txtinvoiceprintno, Me.Txtlrdateprint, Me.Txtlrnoprint, Me.Txtnetdisvalueprint, Me.Txtnetpayableprint, Me.Txtnoofcaseprint, Me.Txtnoofitemcol, Me.Txtnoofitemprint, Me.Txtorderdateprint, Me.Txtordernoprint, Me.Txtpagetotal, Me.Txtpartynameprint, Me.Txtpartynameprintsize, Me.Txtrdpermitprint, Me.Txtremarksprint, Me.Txtremarksstyle, Me.Txtroundedoffprint, Me.Txtthroughprint, Me.Txttotalvaluepos, Me.txtdiscount2print}
        For j As Integer = 0 To SetBoxes.Length - 1
            Dim Lbl As New System.Windows.Forms.Label()
            Lbl.Location = New System.Drawing.Point(4 + (j \ 18) * 240, 9 + (j Mod 18) * 23)
            Lbl.Size = New System.Drawing.Size(150, 16)
            Lbl.Text = Mid(SetBoxes(j).Name, 4)
            SetBoxes(j).Location = New System.Drawing.Point(Lbl.Left + 152, Lbl.Top - 3)
            SetBoxes(j).Size = New System.Drawing.Size(80, 20)
            Me.TabSettings.Controls.Add(Lbl)
            Me.TabSettings.Controls.Add(SetBoxes(j))
        Next j
        Dim SetChecks() As System.Windows.Forms.CheckBox = {Me.ChkAmounttotal, Me.ChkCustomheader, Me.ChkDisALprint, Me.ChkDiscount1printon, Me.ChkDiscount1printper, Me.ChkDiscountbeforetax, Me.ChkDiscounttotal, Me.ChkForcompany, Me.ChkFulladdress, Me.ChkLessnetpayable, Me.ChkMultimrp, Me.ChkPage2, Me.ChkPrintCreditAdj, Me.ChkPrintoutstandings, Me.ChkPrintpaymentAdj, Me.ChkProductheader, Me.ChkProductmultiline, Me.ChkQtywithpack, Me.ChkSubtotalproddiscount, Me.ChkTaxtotal, Me.ChkTotalQty, Me.Chkactualcases, Me.Chkamountontax, Me.Chkcasecalculation, Me.Chkcashcredit, Me.Chkcompanyhead, Me.Chkcompheadapp, Me.Chkcustomfooter, Me.Chkheadrefby, Me.Chkhline, Me.Chkmrptotalwithfree, Me.Chknettotal, Me.ChknetwithoutRS, Me.Chkprinttaxtype, Me.Chkprivatemarkauto, Me.Chksubtotalcashdiscount, Me.Chksubtotaltax, Me.Chksubtotaltot, Me.Chktotalcases, Me.Chktotalfree, Me.ChkverticleLine, Me.EhkEOE, Me.Subtotalotheradj}
        For j As Integer = 0 To SetChecks.Length - 1
            SetChecks(j).Location = New System.Drawing.Point(4 + (j \ 15) * 240, 6 + (j Mod 15) * 24)
            SetChecks(j).Size = New System.Drawing.Size(230, 20)
            SetChecks(j).Text = If(SetChecks(j).Name Like "[CE]hk*", Mid(SetChecks(j).Name, 4), SetChecks(j).Name)
            Me.TabOptions.Controls.Add(SetChecks(j))
        Next j
        Me.Label3.Location = New System.Drawing.Point(8, 514)
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "New Record Name"
        Me.Controls.Add(Me.Label3)
        Me.Text3.Location = New System.Drawing.Point(110, 511)
        Me.Text3.Size = New System.Drawing.Size(160, 20)
        Me.Text3.Name = "Text3"
        Me.Controls.Add(Me.Text3)
        Me.Label4.Location = New System.Drawing.Point(276, 514)
        Me.Label4.Size = New System.Drawing.Size(70, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Invoice Type"
        Me.Controls.Add(Me.Label4)
        Me.Combo1.Location = New System.Drawing.Point(348, 511)
        Me.Combo1.Size = New System.Drawing.Size(140, 21)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.Items.AddRange(New Object() {"SALE", "PACKINGSLIP", "SALEORDER", "SAMPLE", "MONEYRECEIPT", "PURCHASE", "CHALLAN", "ORDERFORM", "CREDITNOTE", "TRANSFERIN", "TRANSFEROUT", "REPLACEIN", "REPLACEOUT", "SHORTAGE", "SURPLUS", "BREAKAGE", "GODOWNTRANSFER", "QUOTATION", "HOLD", "RELEASE", "DEBITNOTE", "VOUCHER", "JOURNAL", "MJOURNAL"})
        Me.Controls.Add(Me.Combo1)
        Me.cmdCopy.Location = New System.Drawing.Point(494, 509)
        Me.cmdCopy.Size = New System.Drawing.Size(80, 25)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Text = "&Copy"
        Me.Controls.Add(Me.cmdCopy)
        Me.cmdAcptPara.Location = New System.Drawing.Point(600, 509)
        Me.cmdAcptPara.Size = New System.Drawing.Size(80, 25)
        Me.cmdAcptPara.Name = "cmdAcptPara"
        Me.cmdAcptPara.Text = "&Accept"
        Me.Controls.Add(Me.cmdAcptPara)
        Me.cmdDelete.Location = New System.Drawing.Point(684, 509)
        Me.cmdDelete.Size = New System.Drawing.Size(80, 25)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Text = "&Delete"
        Me.Controls.Add(Me.cmdDelete)
        Me.cmdList.Location = New System.Drawing.Point(768, 509)
        Me.cmdList.Size = New System.Drawing.Size(80, 25)
        Me.cmdList.Name = "cmdList"
        Me.cmdList.Text = "&List"
        Me.Controls.Add(Me.cmdList)
        Me.cmdClose.Location = New System.Drawing.Point(852, 509)
        Me.cmdClose.Size = New System.Drawing.Size(80, 25)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.Text = "C&lose"
        Me.Controls.Add(Me.cmdClose)
        Me.Frame6.Location = New System.Drawing.Point(1000, 34)
        Me.Frame6.Size = New System.Drawing.Size(360, 470)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Visible = False
        Me.Controls.Add(Me.Frame6)
        Me.Image1.Location = New System.Drawing.Point(0, 0)
        Me.Image1.Size = New System.Drawing.Size(360, 470)
        Me.Image1.Name = "Image1"
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Frame6.Controls.Add(Me.Image1)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 544)
        Me.KeyPreview = True
        Me.Name = "Sk_FrmDistributionPara"
        Me.Text = "Distribution Parameter"
        Me.Frame5_11.BringToFront()
        CType(Me.MSHFlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MSHFlexGrid2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub
End Class
