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

    ''' <summary>
    ''' Accept / Modify: after the usual question TransferInAdd saves the entry (header, lines, stock,
    ''' party credit) and the screen is made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        Dim caption As String = Command2.Text.Trim
        If MsgBox(Space(4) & Mid(caption, 2, caption.Length) & " !!! " & vbCr & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) <> MsgBoxResult.Yes Then Exit Sub
        Dim userLogProduct As New List(Of PmsUtl.UserLogModel)
        TransferInAdd(Me, userLogProduct)
        PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Transfer In Entry", "Transfer In Edit"), Text26.Text, "TRANSFERIN", Val(Text14.Text), Text47.Text, "", "", "", userLogProduct,
                                   IIf(Command2.Text = "&Accept", UserLogEntryType.Add, UserLogEntryType.Modify), 3201)
        MSHFlexItemList.Rows = 1
        TransferInLoad(Me)
    End Sub
End Class
