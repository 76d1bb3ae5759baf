' Stands in for the client patch exports run at start (1) and at exit (2). The daily transaction
' patch keeps its settings in spSetting.txt (pmsReadZalveviaPatchSettings, frmZalveviaPatch), but
' what it writes to PATH is not in the repository, so a configured patch is only reported as
' missing. The exit patch has no settings here at all and does nothing.
Partial Public Class clsPmsFormInformations

    Public Sub ClsZalveviaPatchConversion(ByVal mode As Integer)
        If pmsReadZalveviaPatchSettings()("PATH") = "" Then Exit Sub
        MsgBox("The Daily Transaction Patch export is not part of this build.", MsgBoxStyle.Information)
    End Sub

    Public Sub ClsShantiPatchConversion(ByVal mode As Integer)
    End Sub

End Class
