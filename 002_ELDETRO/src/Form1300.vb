Option Strict Off
Option Explicit On
''' <summary>
''' Debit note (return to supplier) screen. Module1300 does the work: DebitLoad opens it and
''' DebitAdd saves the note.
''' </summary>
Partial Friend Class Form1300
    Inherits System.Windows.Forms.Form

    Public dmSkipText6SerialSave As Boolean
    Public dtMUnitdbt As New DataTable

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form1300_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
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
    ''' Accept / Modify: DebitAdd saves the note, and the screen is made ready for the next one.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Not ConfirmSave() Then Exit Sub
        Call DebitAdd(Me, Nothing, Nothing)
        Call DebitLoad(Me, "")
    End Sub

    ''' <summary>
    ''' Enter in the note number box (Text6) reads that note into the screen (DebitEditRead: Modify when
    ''' it is saved, Accept when not).
    ''' </summary>
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        Call DebitEditRead(Me, New JK_FrmSaleOtherInfo, Nothing)
    End Sub
End Class
