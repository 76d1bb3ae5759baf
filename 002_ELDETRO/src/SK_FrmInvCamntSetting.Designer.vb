Partial Class SK_FrmInvCamntSetting
    Inherits System.Windows.Forms.Form

    Private chkCashTray As System.Windows.Forms.CheckBox

End Class
