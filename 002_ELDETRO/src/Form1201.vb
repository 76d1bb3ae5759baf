Option Strict Off
Option Explicit On
''' <summary>
''' Transfer in screen. Module1201 does the work: TransferInLoad opens it; its routines take the
''' form late bound (frmTIN) or typed (the return part, TinReturn*).
''' </summary>
Partial Friend Class Form1201
    Inherits System.Windows.Forms.Form

    Public dtMUnitTIN As New DataTable
    Public dtMUnitTIN_F5 As New DataTable
    Public pmsFrmTaxDetail_TIN As New pmsFrmTaxDetails
    Public pmsFrmTaxDetail_TINRET As New pmsFrmTaxDetails
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form1201_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub
End Class
