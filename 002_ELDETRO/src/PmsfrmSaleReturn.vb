Option Strict Off
Option Explicit On
''' <summary>
''' Sale / transfer-out return window (F5) kept by Form3 (frmSaleF5) and Form1101 (frmToutF5).
''' mdlReturnF5 does the work: Rk_ReturnRead, Rk_ReturnGridAdd, Rk_ReturnAddUp, Rk_ReturnClear and
''' the caller's RK_ReturnF5_Add.
''' </summary>
Partial Friend Class PmsfrmSaleReturn
    Inherits System.Windows.Forms.Form

    Public dtMUnitF5 As New DataTable
    Public pmsFrmTaxDetail_RETURN As New pmsFrmTaxDetails
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The window belongs to the calling invoice (frmSaleF5 / frmToutF5), which keeps it for the next
    ''' return: Escape only hides it.
    ''' </summary>
    Private Sub PmsfrmSaleReturn_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Hide()
    End Sub

    ''' <summary>
    ''' A double click on a return line takes it back into the entry fields (Rk_ReturnAddUp).
    ''' </summary>
    Private Sub Grid2_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid2.CellDoubleClick
        Call Rk_ReturnAddUp(Me)
    End Sub
End Class
