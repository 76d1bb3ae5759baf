Option Strict Off
Option Explicit On
''' <summary>
''' Lorry receipt (LR) entry screen. Sk_ModInvLrno does the work on the default instance:
''' Sk_PrepareInvlrno, Sk_GetLRInvDetail, Sk_FillInvLrNoGrid, Sk_AcceptSinvLrSno and the rest.
''' </summary>
Partial Friend Class SK_frmSInvLrNo
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub SK_frmSInvLrNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub SK_frmSInvLrNo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call Sk_PrepareInvlrno()
    End Sub

    ''' <summary>
    ''' Enter in the serial box rebuilds the grid from the saved LR serial (Sk_GetSInvLrsno); Enter in
    ''' the invoice box fetches that invoice (Sk_GetLRInvDetail); Enter in the cases box, the last
    ''' entry field, adds the line to the grid (Sk_FillInvLrNoGrid).
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        If eventArgs.KeyCode = Keys.Return Then Call Sk_GetSInvLrsno()
    End Sub

    Private Sub txtinvno_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtinvno.KeyDown
        If eventArgs.KeyCode = Keys.Return Then Call Sk_GetLRInvDetail()
    End Sub

    Private Sub txtNoofcases_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtNoofcases.KeyDown
        If eventArgs.KeyCode = Keys.Return Then Call Sk_FillInvLrNoGrid()
    End Sub

    ''' <summary>
    ''' A double click on a grid line takes it back into the entry fields (SK_RemoveInvLrnogridItem).
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        Call SK_RemoveInvLrnogridItem()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Call Sk_AcceptSinvLrSno()
    End Sub

    Private Sub BtnAcceptPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnAcceptPrint.Click
        Call Sk_AcceptPrintinvLrSno()
    End Sub
End Class
