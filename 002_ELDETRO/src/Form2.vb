Option Strict Off
Option Explicit On
''' <summary>
''' Purchase invoice screen. Module15000 does the work: PurchaseLoad opens it and PurEditRead reads
''' a purchase into it.
''' </summary>
Partial Friend Class Form2
    Inherits System.Windows.Forms.Form

    Public dtMUnitPUR As New DataTable
    Public dtMUnitPUR_F5 As New DataTable
    Public pmsFrmTaxDetail_PUR As New pmsFrmTaxDetails
    Public pmsFrmTaxDetail_PURRET As New pmsFrmTaxDetails
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Reads the purchase numbered in Text26 into the form (PurEditRead). The edit links of the
    ''' report windows set Text26 and call this with Keys.Up.
    ''' </summary>
    Public Sub Text26_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Up And eventArgs.KeyCode <> Keys.Return Then Exit Sub
        If Text26.Text.Trim = "" Then Exit Sub
        Call PurEditRead(Me, Text26.Text.Trim, Nothing, Nothing, Nothing, Nothing)
    End Sub
End Class
