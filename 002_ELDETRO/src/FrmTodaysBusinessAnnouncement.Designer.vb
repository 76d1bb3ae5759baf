Partial Class FrmTodaysBusinessAnnouncement
    Inherits Form

    Private DontShowAgainCheckBox As CheckBox
End Class
