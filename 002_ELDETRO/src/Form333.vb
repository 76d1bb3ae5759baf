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

    ''' <summary>
    ''' Accept / Modify: after the usual question DistributionAdd_SP saves the slip (header, lines,
    ''' stock) and the screen is made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim caption As String = Command2.Text.Trim
        If MsgBox(Space(4) & Mid(caption, 2, caption.Length) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim userLogProduct As New List(Of PmsUtl.UserLogModel)
        DistributionAdd_SP(Me, userLogProduct)
        PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Packing Slip Entry", "Packing Slip Edit"), Text5.Text, "PACK", Val(Text14.Text), Text99.Text, "", "", "", userLogProduct,
                                   IIf(Command2.Text = "&Accept", UserLogEntryType.Add, UserLogEntryType.Modify), 1201)
        ListGrid.Rows = 0
        DistributionLoad_SP(Me)
    End Sub
End Class
