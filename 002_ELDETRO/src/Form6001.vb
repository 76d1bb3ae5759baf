Option Strict Off
Option Explicit On
''' <summary>
''' Sale order screen. Module6001 does the work: OrderINLoad opens it (Menu6001 picks the mode),
''' OrderINCheck and OrderINAdd check and save the order (orderin, orderindetail).
''' </summary>
Partial Friend Class Form6001
    Inherits System.Windows.Forms.Form

    Public useMultiUnit As Integer
    Dim pmsFrmOInfoSorder As New JK_FrmSaleOtherInfo

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form6001_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Asks the usual "Accept !!! Are You Sure ?" question built from the Command2 caption.
    ''' </summary>
    Private Function ConfirmSave() As Boolean
        Dim caption As String = Command2.Text.Replace("&", "").Trim
        Return MsgBox(Space(4) & caption & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Accept / Modify: OrderINCheck (1 = valid) then OrderINAdd, and the screen is reloaded.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Val(OrderINCheck(Me)) <> 1 Then Exit Sub
        If Not ConfirmSave() Then Exit Sub
        Call OrderINAdd(Me, pmsFrmOInfoSorder)
        Call OrderINLoad(Me)
    End Sub

    ''' <summary>
    ''' The order's other information is entered in its own dialog; it is saved with the order under
    ''' "SORDER".
    ''' </summary>
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        pmsFrmOInfoSorder.lblOtherInfoType.Text = "SORDER"
        pmsFrmOInfoSorder.ShowDialog()
    End Sub

    ''' <summary>
    ''' Enter in the serial box (Text1) reads that order into the form (OrderINRead: Modify when it is
    ''' saved, Accept when not).
    ''' </summary>
    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        If Text1.Text.Trim = "" Then Exit Sub
        Call OrderINRead(Me, pmsFrmOInfoSorder)
    End Sub
End Class
