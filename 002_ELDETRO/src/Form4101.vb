Option Strict Off
Option Explicit On
''' <summary>
''' Replacement in screen. Module4101 does the work: ReplaceInLoad opens it (Menu4101 picks the
''' mode) and ReplaceInAdd saves the lines of dg.
''' </summary>
Partial Friend Class Form4101
    Inherits System.Windows.Forms.Form

    Public dtMUnitrplin As New DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form4101_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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
    ''' Ctrl+D or F11 in the batch box lists the product's batches (what the party was sold, else the stock) and takes
    ''' the chosen one's batch, expiry, rate, scheme and MRP into the line (ReplaceInGridAdd, which nothing called),
    ''' as the replacement out screen lists its batches from its batch box.
    ''' </summary>
    Private Sub Text13_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text13.KeyDown
        On Error Resume Next
        If eventArgs.Control = True And eventArgs.KeyCode = Keys.D Or eventArgs.KeyCode = Keys.F11 Then Call ReplaceInGridAdd(Me)
    End Sub

    ''' <summary>
    ''' Accept / Modify / Delete: ReplaceInAdd saves the lines of dg, and the screen is reloaded.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Not ConfirmSave() Then Exit Sub
        Call ReplaceInAdd(Me)
        Call ReplaceInLoad(Me)
    End Sub
End Class
