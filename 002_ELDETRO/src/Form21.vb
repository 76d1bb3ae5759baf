Option Strict Off
Option Explicit On
''' <summary>
''' Purchase challan screen. Module1500 does the work: PurchaseChaLoad opens it, PurchaseChaCheck and
''' PurchaseChaAdd check and save the challan (challan, challandetail, stock).
''' </summary>
Partial Friend Class Form21
    Inherits System.Windows.Forms.Form

    Public pmsFrmTaxDetail_CHA As New pmsFrmTaxDetails
    Public pmsFrmTaxDetail_CHAL As New pmsFrmTaxDetails
    Public useMultiUnit As Integer
    Dim pmsFrmOInfoPurCha As New JK_FrmSaleOtherInfo
    Dim pmsFrmPURChaAddlInfo As New pmsFrmDistributionObj

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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
    ''' Accept / Modify: PurchaseChaCheck (0 = all fields valid) then PurchaseChaAdd, and the screen
    ''' is made ready for the next challan.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Val(PurchaseChaCheck(Me)) <> 0 Then Exit Sub
        If Not ConfirmSave() Then Exit Sub
        Call PurchaseChaAdd(Me, pmsFrmOInfoPurCha, pmsFrmPURChaAddlInfo)
        Call PurchaseChaLoad(Me, "", False)
    End Sub

    ''' <summary>
    ''' The challan's other information (transport, remarks …) is entered in its own dialog; it is
    ''' saved with the challan under "PURCHALAN".
    ''' </summary>
    Private Sub cmdAddlInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAddlInfo.Click
        On Error Resume Next
        pmsFrmOInfoPurCha.lblOtherInfoType.Text = "PURCHALAN"
        pmsFrmOInfoPurCha.ShowDialog()
    End Sub

    ''' <summary>
    ''' Enter in the challan number box (Text26) reads that challan into the form (PurEditReadCha: Modify
    ''' when it is saved, Accept when not).
    ''' </summary>
    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        If Text26.Text.Trim = "" Then Exit Sub
        Call PurEditReadCha(Me, Text26.Text.Trim, pmsFrmOInfoPurCha, pmsFrmPURChaAddlInfo)
    End Sub
End Class
