Option Strict Off
Option Explicit On
''' <summary>
''' Quotation screen. Module777 does the work: DistributionLoadQ opens it and DistributionAddQ saves
''' the quotation.
''' </summary>
Partial Friend Class Form33
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form33_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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
    ''' Accept / Modify: DistributionAddQ saves the quotation, and the screen is made ready for the next.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Not ConfirmSave() Then Exit Sub
        Call DistributionAddQ(Nothing, Nothing, Me)
        Call DistributionLoadQ(Me)
    End Sub

    ''' <summary>
    ''' Enter in the quotation number box (Text5) reads that quotation into the screen
    ''' (DistributionEditReadQ: Modify when it is saved, Accept when not).
    ''' </summary>
    Private Sub Text5_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        Call Rk_ResizeListGrid3(Me)
        Call DistributionEditReadQ(Nothing, Nothing, Me)
    End Sub
End Class
