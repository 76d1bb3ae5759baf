Partial Class SK_FrmOrder
    Inherits System.Windows.Forms.Form

    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
End Class
