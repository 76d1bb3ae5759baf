Partial Class Form1001
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        P_ProdForm = New SK_FrmProdSelectionUnv()
        pmsFrmOtherInfoPurOrder = New JK_FrmSaleOtherInfo()
        smsInvoiceNo = String.Empty
        smsInvoiceDate = String.Empty
        smsInvoiceTime = String.Empty
        smsPayModeDate = String.Empty
        smsPayModeTime = String.Empty
        smsCashCredit = String.Empty
        smsInvoiceType = String.Empty
        smsPartyName = String.Empty
        smsPPhone1 = String.Empty
        smsPPhone2 = String.Empty
        smsPPhone3 = String.Empty
        smsPAdd1 = String.Empty
        smsPAdd2 = String.Empty
        smsPAdd3 = String.Empty
        smsPCity = String.Empty
        smsPState = String.Empty
        smsPBSTNo = String.Empty
        smsPCSTNo = String.Empty
        smsPContactPerson = String.Empty
        smsPFax = String.Empty
        smsPEmail = String.Empty
        smsPDLNo = String.Empty
        smsPPinCode = String.Empty
        smsEntryName = String.Empty
        smsPayBank = String.Empty
        smsPayModeNo = String.Empty
        smsPaybleAt = String.Empty
        smsCHDDNo = String.Empty
        smsCHDDClearDate = String.Empty
        smsPayMode = String.Empty
        smsCHDDDate = String.Empty
        checkSupplier = 0
        checkTwiceSuppForm = False
        dtMUnitPOrd = New System.Data.DataTable()
        useMultiUnit = 0
        objBarcode = New clsPmsFormInformations()
        JK_ProdForm = New KbFrmCommonDataGrid()
        frmBatch = New asFrmBatchList_net()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents MSHPrevOrd As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents MaskEdBox4 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox5 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label40 As System.Windows.Forms.Label
    Public WithEvents Label38 As System.Windows.Forms.Label
    Public WithEvents _lblPrdNameaa_3 As System.Windows.Forms.Label
    Public WithEvents _lblPrdName_2 As System.Windows.Forms.Label
    Public WithEvents Label39 As System.Windows.Forms.Label
    Public WithEvents framePrvOrd As System.Windows.Forms.Panel
    Public WithEvents asGridQtyF2 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents lblLogo As System.Windows.Forms.Label
    Public WithEvents Label45 As System.Windows.Forms.Label
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents Shape2 As System.Windows.Forms.Label
    Public WithEvents asFrameF2 As System.Windows.Forms.Panel
    Public WithEvents chkFltr As System.Windows.Forms.CheckBox
    Public WithEvents chkTmp As System.Windows.Forms.CheckBox
    Public WithEvents Check8 As System.Windows.Forms.CheckBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Adodc1 As MSAdodcLib.Adodc
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents PCommand5 As System.Windows.Forms.Button
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents MaskEdBox3 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents PFrame5 As System.Windows.Forms.GroupBox
    Public WithEvents Text17 As System.Windows.Forms.TextBox
    Public WithEvents Text16 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox1 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.Panel
    Public WithEvents Text14 As System.Windows.Forms.TextBox
End Class
