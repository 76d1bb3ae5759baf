Option Strict Off
Option Explicit On
''' <summary>
''' Godown stock transfer screen. Module Stra does the work: StockTraLoad opens it and AddRec saves
''' the transfer.
''' </summary>
Partial Friend Class strans
    Inherits System.Windows.Forms.Form

    Public dtMUnitGdwTrnsfr As New DataTable
    Public useMultiUnit As Integer

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub strans_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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
    ''' Enter on the quantity, the last box of a line, puts the line (product, batch, from and to godown,
    ''' quantity) into the grid (GridAdd), as the other stock screens add a line from their last box.
    ''' </summary>
    Private Sub txtqtyG_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtqtyG.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = Keys.Return Then Call GridAdd(Me)
    End Sub

    ''' <summary>
    ''' Accept: AddRec saves the transfer (stock of both godowns and the journal), and the screen is
    ''' made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Not ConfirmSave() Then Exit Sub
        Call AddRec(Me)
        Call StockTraLoad(Me, 0)
    End Sub
End Class
