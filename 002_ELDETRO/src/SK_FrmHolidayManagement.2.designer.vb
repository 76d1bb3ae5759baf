Partial Class Sk_FrmHolidayManagement
    Inherits System.Windows.Forms.Form

    Public WithEvents contactno_TXT As System.Windows.Forms.TextBox
    Public WithEvents party_no_txt As System.Windows.Forms.TextBox
    Public WithEvents partyno_TXT As System.Windows.Forms.TextBox
    Public WithEvents reject_BTN As System.Windows.Forms.Button
    Public WithEvents delete_BTN As System.Windows.Forms.Button
    Public WithEvents accept_BTN As System.Windows.Forms.Button
    Public WithEvents Frame17 As System.Windows.Forms.Panel
    Public WithEvents email_TXT As System.Windows.Forms.TextBox
    Public WithEvents mobile2_TXT As System.Windows.Forms.TextBox
    Public WithEvents fax_TXT As System.Windows.Forms.TextBox
    Public WithEvents mobile1_TXT As System.Windows.Forms.TextBox
    Public WithEvents phone2_TXT As System.Windows.Forms.TextBox
    Public WithEvents phone1_TXT As System.Windows.Forms.TextBox
    Public WithEvents pincode_TXT As System.Windows.Forms.TextBox
    Public WithEvents state_TXT As System.Windows.Forms.TextBox
    Public WithEvents district_TXT As System.Windows.Forms.TextBox
    Public WithEvents city_TXT As System.Windows.Forms.TextBox
    Public WithEvents name_TXT As System.Windows.Forms.TextBox
    Public WithEvents contactimage As System.Windows.Forms.PictureBox
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label34 As System.Windows.Forms.Label
    Public WithEvents Label33 As System.Windows.Forms.Label
    Public WithEvents Label32 As System.Windows.Forms.Label
    Public WithEvents Label31 As System.Windows.Forms.Label
    Public WithEvents Label30 As System.Windows.Forms.Label
    Public WithEvents Label29 As System.Windows.Forms.Label
    Public WithEvents Label28 As System.Windows.Forms.Label
    Public WithEvents Label27 As System.Windows.Forms.Label
    Public WithEvents Label26 As System.Windows.Forms.Label
    Public WithEvents Label25 As System.Windows.Forms.Label
    Public WithEvents Label24 As System.Windows.Forms.Label
    Public WithEvents Label23 As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Frame16 As System.Windows.Forms.GroupBox
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents MSHFlexGrid5 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Frame15 As System.Windows.Forms.GroupBox
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Command11 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
End Class
