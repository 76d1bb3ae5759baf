Partial Class Form1101
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        asSeriesName = String.Empty
        P_ProdForm = New SK_FrmProdSelectionUnv()
        pmsFrmTransferoutObjectControls = New pmsFrmDistributionObj()
        pmsFrmOtherInfoTout = New JK_FrmSaleOtherInfo()
        smsInvNo = String.Empty
        smsInvDate = String.Empty
        smsInvTime = String.Empty
        smsCashCredit = String.Empty
        smsPartyName = String.Empty
        p_cl = String.Empty
        SmsProductName = String.Empty
        SmsProductTotalQTY = String.Empty
        SmsRemarks = String.Empty
        SmsProductNameQty = String.Empty
        SmsProductNameQtyFree = String.Empty
        SmsProductQtyFreeRpl = String.Empty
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
        smsLrNo = String.Empty
        smsLrDate = String.Empty
        smsTrans = String.Empty
        JK_PartyForm = New KbFrmCommonDataGrid()
        JK_ProdForm = New KbFrmCommonDataGrid()
        asLastInvGross = New pmsCommonNet4.clsSmallUtilities()
        pmsFrmTaxDetail_TOUT = New pmsFrmTaxDetails()
        frmToutF5 = New PmsfrmSaleReturn()
        frmMultiUnit = New pmsFrmMultiUnit()
        dtMUnitTout = New DataTable()
        partyState = String.Empty
        useMultiUnit = 0
        useBillSeriesForRetailTout = False
        asToutPatientLayoutExpanded = False
        objQtyF2 = New PmsClsPrevDetailF2F3()
        rfDtParam2 = New DataTable()
        smsSaddress = String.Empty
        InitializeComponent()
        ' Accept, Accept & Print and Q Print are attached here; the save removes and re-adds them.
        ToutBtnAddHandle()
        Me.MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()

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
    Public WithEvents _txtDiscCommon_8 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_9 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_10 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtDiscCommon_15 As System.Windows.Forms.TextBox
    Public WithEvents _Frame1_0 As System.Windows.Forms.GroupBox
    Public WithEvents txtSalePlan As System.Windows.Forms.TextBox
    Public WithEvents Combo25 As System.Windows.Forms.ComboBox
    Public WithEvents Command21 As System.Windows.Forms.Button
    Public WithEvents Command8 As System.Windows.Forms.Button
    Public WithEvents Text28 As System.Windows.Forms.TextBox
    Public WithEvents Text57 As System.Windows.Forms.TextBox
    Public WithEvents Combo17 As System.Windows.Forms.ComboBox
    Public WithEvents Text18 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Text42 As System.Windows.Forms.TextBox
    Public WithEvents Text41 As System.Windows.Forms.TextBox
    Public WithEvents Combo7 As System.Windows.Forms.ComboBox
    Public WithEvents Text21 As System.Windows.Forms.TextBox
    Public WithEvents Text37 As System.Windows.Forms.TextBox
    Public WithEvents Combo9 As System.Windows.Forms.ComboBox
    Public WithEvents _LabelShow_20 As System.Windows.Forms.Label
    Public WithEvents _Label3_8 As System.Windows.Forms.Label
    Public WithEvents _Label3_26 As System.Windows.Forms.Label
    Public WithEvents _Label3_3 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label51 As System.Windows.Forms.Label
    Public WithEvents Label50 As System.Windows.Forms.Label
    Public WithEvents Label44 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _txtCommon_6 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtCommon_0 As System.Windows.Forms.TextBox
    Public WithEvents Command10 As System.Windows.Forms.Button
End Class
