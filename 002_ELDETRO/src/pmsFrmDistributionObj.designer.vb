Partial Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form

    Public WithEvents txtGrd As System.Windows.Forms.TextBox
    Public WithEvents Picture1 As System.Windows.Forms.PictureBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _txtLabel_21 As System.Windows.Forms.TextBox
    Public WithEvents txtDeliveryGSTIN As System.Windows.Forms.TextBox
    Public WithEvents txtDeliveryParty As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_20 As System.Windows.Forms.TextBox
    Public WithEvents txtDeliveryPartyCode As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_18 As System.Windows.Forms.TextBox
    Public WithEvents txtDeliveryStateCode As System.Windows.Forms.TextBox
    Public WithEvents txtDeliveryState As System.Windows.Forms.TextBox
    Public WithEvents txtDeliveryAddress As System.Windows.Forms.TextBox
    Public WithEvents txtPlaceOfDeliveryDiff As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_27 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_28 As System.Windows.Forms.TextBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _txtLabel_19 As System.Windows.Forms.TextBox
    Public WithEvents txtSupplyState As System.Windows.Forms.TextBox
    Public WithEvents txtPlaceOfSupply As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_16 As System.Windows.Forms.TextBox
    Public WithEvents txtSupplyStateCode As System.Windows.Forms.TextBox
    Public WithEvents txtAddressOfSupply As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_22 As System.Windows.Forms.TextBox
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents lblInterState As System.Windows.Forms.Label
    Public WithEvents lblReg As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents btnAccept As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents _txtLabel_15 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_14 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_13 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_12 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_11 As System.Windows.Forms.TextBox
    Public WithEvents _txtLabel_0 As System.Windows.Forms.TextBox
End Class
