Option Strict Off
Option Explicit On

''' <summary>The account group head master (ACCOUNTGROUPHEAD: number, name).</summary>
Public Class frmAcGroupHeadMaster
    Inherits PmsConversionNet4.FrmMasterList

    Public Sub New()
        MyBase.New(pms.ADOStrcnn, "ACCOUNTGROUPHEAD", "Account Group Head Master", {"Sno", "Sname"}, {"No.", "Account Group Head"})
    End Sub

End Class
