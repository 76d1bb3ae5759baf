Friend Partial Class asFrmCPanelSetting
    Inherits System.Windows.Forms.Form

    Public WithEvents lblImageCaption As System.Windows.Forms.Label
    Public WithEvents Shape5 As System.Windows.Forms.Label
    Public WithEvents Shape4 As System.Windows.Forms.Label
    Public WithEvents frmImage As System.Windows.Forms.Panel
    Public WithEvents imgList1 As System.Windows.Forms.ImageList
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command7 As System.Windows.Forms.Button
    Public WithEvents Command6 As System.Windows.Forms.Button
    Public WithEvents txtMenuName As System.Windows.Forms.TextBox
    Public WithEvents txtItemName As System.Windows.Forms.TextBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Shape8 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Shape6 As System.Windows.Forms.Label
    Public WithEvents asFrmAddMenu As System.Windows.Forms.Panel
    Public WithEvents txtMover As System.Windows.Forms.TextBox
    Public WithEvents dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Shape2 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.Panel
    Public WithEvents Shape7 As System.Windows.Forms.Label
    Public WithEvents _Image1_0 As System.Windows.Forms.PictureBox
    Public WithEvents Image37 As System.Windows.Forms.PictureBox
    Public WithEvents Shape3 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Shape1 As System.Windows.Forms.Label
    Public WithEvents Image1 As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
End Class
