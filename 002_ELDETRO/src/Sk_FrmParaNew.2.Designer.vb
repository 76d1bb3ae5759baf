Partial Class Sk_FrmParaNew
    Inherits System.Windows.Forms.Form

    Public WithEvents Chktoautoshowqtyf2 As System.Windows.Forms.CheckBox
    Public WithEvents Chktohotinfo As System.Windows.Forms.CheckBox
    Public WithEvents Chktoautonetcalculation As System.Windows.Forms.CheckBox
    Public WithEvents Chktoschemeautosale As System.Windows.Forms.CheckBox
    Public WithEvents Chktopostinginreport As System.Windows.Forms.CheckBox
    Public WithEvents Chktopostinginaccount As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponbatchtoprint As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponreplace As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponfree As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponextrafield As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponmastertax As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponcashcredit As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponbatch As System.Windows.Forms.CheckBox
    Public WithEvents Chktostopontax As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponrate As System.Windows.Forms.CheckBox
    Public WithEvents Chktostoponmaster As System.Windows.Forms.CheckBox
    Public WithEvents _Label29_4 As System.Windows.Forms.Label
    Public WithEvents _Label29_3 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Picture3 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents TxtRoundedvaluepur As System.Windows.Forms.TextBox
    Public WithEvents TxtStoponpurexcise As System.Windows.Forms.TextBox
    Public WithEvents ChkPurMastCheck As System.Windows.Forms.CheckBox
    Public WithEvents ChkPautonetcalculation As System.Windows.Forms.CheckBox
    Public WithEvents ChkstopOncompanypur As System.Windows.Forms.CheckBox
    Public WithEvents ChkshowSalePurDis As System.Windows.Forms.CheckBox
    Public WithEvents ChkShowSalePurNetDis As System.Windows.Forms.CheckBox
End Class
