Partial Friend Class Form305
    Inherits System.Windows.Forms.Form

    Private P_ProdForm As New SK_FrmProdSelectionUnv()
    Private pmsFrmOtherInfoSamDist As New JK_FrmSaleOtherInfo()
    Private P_Cl As String = My.Computer.Name.ToUpper()

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        MdiParent = pms.MDIForm1
        pms.MDIForm1.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents txtListSta As TextBox
    Public WithEvents txtIndPos As TextBox
    Public WithEvents Combo12 As ComboBox
    Public WithEvents Combo11 As ComboBox
    Public WithEvents Combo4 As ComboBox
    Public WithEvents Label36 As Label
    Public WithEvents Label34 As Label
    Public WithEvents Label22 As Label
    Public WithEvents Frame3 As GroupBox
    Public WithEvents Text91 As TextBox
    Public WithEvents Text6 As MaskedTextBox
    Public WithEvents Combo5 As ComboBox
    Public WithEvents Text5 As TextBox
    Public WithEvents Label4 As Label
    Public WithEvents Label5 As Label
    Public WithEvents Frame9 As GroupBox
    Public WithEvents cmdAddlInfo As Button
    Public WithEvents Combo25 As ComboBox
    Public WithEvents Command10 As Button
    Public WithEvents Combo7 As ComboBox
    Public WithEvents Text3 As TextBox
    Public WithEvents Text2 As TextBox
    Public WithEvents Combo2 As ComboBox
    Public WithEvents Label58 As Label
    Public WithEvents Label42 As Label
    Public WithEvents Label45 As Label
    Public WithEvents Label41 As Label
    Public WithEvents Label12 As Label
    Public WithEvents Frame4 As GroupBox
    Public WithEvents Text50 As MaskedTextBox
    Public WithEvents Combo6 As ComboBox
    Public WithEvents List14 As ListBox
    Public WithEvents Text49 As TextBox
    Public WithEvents Text39 As TextBox
    Public WithEvents Text38 As TextBox
    Public WithEvents List13 As ListBox
    Public WithEvents Command8 As Button
    Public WithEvents Text36 As TextBox
    Public WithEvents Text28 As TextBox
    Public WithEvents Label52 As Label
    Public WithEvents Label48 As Label
End Class
