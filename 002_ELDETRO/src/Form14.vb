Option Strict Off
Option Explicit On
''' <summary>
''' Party sharing screen. Module13 does the work: SharingLoad fills it, SharingCheck and SharingAdd
''' check and save the split (partyshare, partysharedetail).
''' </summary>
Partial Friend Class Form14
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Escape closes the screen.
    ''' </summary>
    Private Sub Form14_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    ''' <summary>
    ''' Asks the usual "Accept !!! Are You Sure ?" question built from the Command2 caption.
    ''' </summary>
    Private Function ConfirmSave() As Boolean
        Dim caption As String = Command2.Text.Replace("&", "").Trim
        Return MsgBox(Space(4) & caption & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question) = MsgBoxResult.Yes
    End Function

    Private Sub Form14_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call SharingLoad(Me)
    End Sub

    ''' <summary>
    ''' Accept / Modify: SharingCheck (1 = valid, shares total 100) then SharingAdd.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Val(SharingCheck(Me)) <> 1 Then Exit Sub
        If Not ConfirmSave() Then Exit Sub
        Call SharingAdd(Me)
        Call SharingClear(Me)
        Call SharingLoad(Me)
    End Sub
End Class
