Partial Class Form111
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
#End Region 
End Class
