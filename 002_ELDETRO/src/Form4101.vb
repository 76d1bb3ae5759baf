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
    ''' Enter on a credit number reads that note back for edit (ReplaceInEditRead: Modify when it is saved, Accept
    ''' when not), and the totals are counted from its lines.
    ''' </summary>
    Private Sub Text6_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text6.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Or Text6.Text.Trim = "" Then Exit Sub
        eventArgs.SuppressKeyPress = True
        Call ReplaceInEditRead(Me)
        Call ReplaceInGridCalculation(Me)
    End Sub

    ''' <summary>
    ''' Enter or Down in the party box lists the parties; the name picked goes into TextParty and its code into
    ''' TextParty.Tag, the code ReplaceInGridAdd lists the party's sales by and ReplaceInAdd saves.
    ''' </summary>
    Private Sub TextParty_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TextParty.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        Dim code As New TextBox
        Sk_MultiColSelectionWindow(code, "Select pname, pcode, city From party Order By pname", G_Con, Combo5, "PARTY NAME,P.CODE,CITY", "3500,800,1500", "1,7,1", 0, 1, Nothing, "PARTY SELECTION WINDOW")
        If code.Text.Trim = "" Then Exit Sub
        TextParty.Tag = code.Text.Trim
        TextParty.Text = SK_CodeStr("pname", "pcode", code.Text.Trim, "party", G_Con)
    End Sub

    ''' <summary>
    ''' Enter or Down in the product box lists the products (as the replacement out screen's product box does); the
    ''' name picked goes into textprd and its number into textprd.Tag, the product of the line.
    ''' </summary>
    Private Sub textprd_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles textprd.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.Down Then Exit Sub
        If eventArgs.KeyCode = Keys.Return And Val(textprd.Tag) > 0 Then Text13.Focus() : Exit Sub
        If Sk_ModSelection.asBrowsProduct("REPLACE IN", Nothing, textprd, Nothing, Nothing, Text13, 0, 1, True) <> 0 Then Exit Sub
        textprd.Tag = textprd.AccessibleDescription
        Text13.Focus()
    End Sub

    ''' <summary>
    ''' Enter on a box of the line moves to the next one; on the free quantity, the line's last box, it adds the line
    ''' (Command1).
    ''' </summary>
    Private Sub LineBox_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Combo5.KeyDown, Text13.KeyDown, Text12.KeyDown, text21.KeyDown, Text10.KeyDown, Text23.KeyDown, Text24.KeyDown, text14.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode <> Keys.Return Then Exit Sub
        eventArgs.SuppressKeyPress = True
        If eventSender Is Text24 Then Command1.PerformClick() Else SelectNextControl(eventSender, True, True, False, True)
    End Sub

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
    ''' Accept / Modify / Delete: a new note's proposed number is taken (JK_AcceptAll), ReplaceInAdd saves the lines
    ''' of dg, and the screen is reloaded.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        On Error Resume Next
        If Not ConfirmSave() Then Exit Sub
        If Command2.Text = "&Accept" Then pmsessgballReplacein.JK_AcceptAll(Text6.Text, "replacein", Me.Handle.ToInt32)
        Call ReplaceInAdd(Me)
        Call ReplaceInLoad(Me)
    End Sub
End Class
