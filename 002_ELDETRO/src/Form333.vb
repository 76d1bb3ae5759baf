Option Strict Off
Option Explicit On
''' <summary>
''' Packing slip (sale challan) screen. Module333 does the work: DistributionLoad_SP opens it and
''' its *_SP routines fill, read and delete the slip.
''' </summary>
Partial Friend Class Form333
    Inherits System.Windows.Forms.Form

    Public dtMUnitPack As New DataTable
    Public pmsFrmTaxDetail_pack As New pmsFrmTaxDetails
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form333_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
