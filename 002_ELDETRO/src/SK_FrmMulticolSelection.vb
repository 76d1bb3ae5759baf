Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' Pop-up pick list shown under an entry box by the selection windows of Sk_ModSelection (and
''' by the module clones that fill it themselves). Typing searches the focus column (the text
''' typed so far shows in Label1), Enter or a double click picks the current row: Text1 gets
''' the return column (Label9) and Text2 "0". Tab picks with Text2 "10" when a further box is
''' set (Check3). A key listed in Label6.Tag (such as "^d,{f9}") picks with Text2 "20" and
''' leaves the key in Label12 for the caller to replay. Escape closes with Text1 empty.
''' Label8 holds the number of rows.
''' </summary>
Partial Class SK_FrmMulticolSelection
    Inherits System.Windows.Forms.Form

    Private Sub SK_FrmMulticolSelection_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        Dim more As Integer = MSHFlexGrid1.Rows - 13
        Label3.Text = If(more > 0, more & " MORE RECORDS", "")
        MSHFlexGrid1.Focus()
    End Sub

    ''' <summary>Ends the pick list with the current row; mode is what Text2 reports.</summary>
    Friend Sub PickRow(ByVal mode As String)
        Dim row As Integer = MSHFlexGrid1.Row
        Dim col As Integer = CInt(Val(Label9.Text))
        If MSHFlexGrid1.Rows > MSHFlexGrid1.FixedRows AndAlso row >= MSHFlexGrid1.FixedRows AndAlso col < MSHFlexGrid1.Cols Then
            Text1.Text = MSHFlexGrid1.TextMatrix(row, col)
            pms.Sk_MultiColSelectionRow = Enumerable.Range(0, MSHFlexGrid1.Cols).Select(Function(c) MSHFlexGrid1.TextMatrix(row, c)).ToArray()
        Else
            Text1.Text = ""
        End If
        Text2.Text = mode
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Friend Sub CancelPick()
        Text1.Text = ""
        Text2.Text = "1"
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>True when a key spec such as "^d" (Ctrl+D), "%c" (Alt+C) or "{f9}" names the key.</summary>
    Friend Shared Function KeySpecMatches(ByVal spec As String, ByVal e As KeyEventArgs) As Boolean
        spec = spec.Trim().ToLower()
        If spec = "" Then Return False
        Dim ctrl As Boolean = False, alt As Boolean = False, shift As Boolean = False
        Do While spec.Length > 1 AndAlso "^%+".IndexOf(spec(0)) >= 0
            If spec(0) = "^"c Then ctrl = True
            If spec(0) = "%"c Then alt = True
            If spec(0) = "+"c Then shift = True
            spec = spec.Substring(1)
        Loop
        If ctrl <> e.Control OrElse alt <> e.Alt OrElse shift <> e.Shift Then Return False
        Dim key As Keys
        If spec.StartsWith("{") AndAlso spec.EndsWith("}") Then
            spec = spec.Substring(1, spec.Length - 2)
            If spec = "enter" Then Return e.KeyCode = Keys.Return
            If spec = "esc" Then Return e.KeyCode = Keys.Escape
            If spec = "del" Then Return e.KeyCode = Keys.Delete
            If spec = "ins" Then Return e.KeyCode = Keys.Insert
        End If
        If spec.Length = 1 AndAlso Char.IsLetterOrDigit(spec(0)) Then
            Return e.KeyCode = CType(Asc(Char.ToUpper(spec(0))), Keys)
        End If
        Return [Enum].TryParse(spec, True, key) AndAlso e.KeyCode = key
    End Function

    Private Sub SK_FrmMulticolSelection_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                PickRow("0")
                Exit Sub
            Case Keys.Escape
                e.Handled = True
                CancelPick()
                Exit Sub
            Case Keys.Tab
                e.Handled = True
                PickRow(If(Check3.Checked, "10", "0"))
                Exit Sub
        End Select
        For Each spec As String In CStr(If(Label6.Tag, "")).Split(","c)
            If KeySpecMatches(spec, e) Then
                e.Handled = True
                Label12.Text = spec.Trim()
                PickRow("20")
                Exit Sub
            End If
        Next
    End Sub

    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        Dim ch As Char = ChrW(eventArgs.keyAscii)
        If ch = ChrW(8) Then
            If Label1.Text.Length > 0 Then Label1.Text = Label1.Text.Substring(0, Label1.Text.Length - 1)
        ElseIf Not Char.IsControl(ch) Then
            Label1.Text &= ch
        Else
            Exit Sub
        End If
        If Label1.Text <> "" Then PmsUtl.SK_Resetgridtext(MSHFlexGrid1, Label1.Text, 1, 1)
    End Sub

    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick
        If MSHFlexGrid1.MouseRow >= MSHFlexGrid1.FixedRows Then PickRow("0")
    End Sub
End Class
