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
    ''' Add (reached by Enter from the line's last box, as Command1 of the replacement out screen): the line's boxes go
    ''' into a new row of dg in the columns ReplaceInAdd saves and ReplaceInEditRead fills (kind, product, batch,
    ''' expiry, MRP, quantity, free, scheme, rate, discount %, amount, rate 2, packing, discount, tax type, tax,
    ''' batch to print, godown, product no., detail, position), the totals are recounted and the boxes cleared.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        On Error Resume Next
        If textprd.Text.Trim = "" Or (Val(Text23.Text) + Val(Text24.Text)) <= 0 Then
            MsgBox("Product Column Or Quantity Column Can not be Zero")
            Text23.Focus()
            Exit Sub
        End If
        Dim amount As Double = Val(Text23.Text) * Val(Text10.Text)
        dg.Rows.Add(Combo5.Text, textprd.Text, Text13.Text, Text12.Text, Format(Val(text21.Text), "########0.00"), Val(Text23.Text), Val(Text24.Text), text11.Text, DecimalUpto24Num(Val(Text10.Text)), Format(Val(text14.Text), "########0.00"), Format(amount, "########0.00"), DecimalUpto24Num(Val(Text9.Text)), "", Format(amount * Val(text14.Text) / 100, "########0.00"), "", "0.00", Text13.Text, "", Val(textprd.Tag), "", dg.RowCount + 1)
        Call ReplaceInGridCalculation(Me)
        textprd.Text = "" : textprd.Tag = "" : Text13.Text = "" : Text12.Text = "" : text21.Text = "" : Text23.Text = "" : Text24.Text = ""
        text11.Text = "" : Text10.Text = "" : Text9.Text = "" : text14.Text = ""
        textprd.Focus()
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
