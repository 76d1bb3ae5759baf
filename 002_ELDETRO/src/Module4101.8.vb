Option Strict Off
Option Explicit On
Partial Module Module4101
    ''' <summary>
    ''' Opens the replacement in screen. Menu4101 picks the mode (8401 new, 8402 modify, 8403 delete); a new note
    ''' gets the next number.
    ''' </summary>
    Public Sub ReplaceInLoad(ByVal frm As Object)
        On Error Resume Next
        If frm Is Nothing Then frm = Form4101
        If Menu4101 = 8402 Then
            frm.Text = "Replacement In Edit"
            frm.Command2.Text = "&Modify"
        ElseIf Menu4101 = 8403 Then
            frm.Text = "Replacement In Delete"
            frm.Command2.Text = "&Delete"
        Else
            frm.Text = "Replacement In Entry"
            frm.Command2.Text = "&Accept"
            frm.Text1.Text = Format(Today, "dd/MM/yyyy")
            ' The lines of the note just saved go, and the totals with them (they stayed and were saved again).
            frm.dg.Rows.Clear()
            Call ReplaceInGridCalculation(frm)
        End If
        frm.Show()
        frm.BringToFront()
        ' A new note is proposed the next replacement in number (Text6, creditno), as the other settlement screens
        ' number theirs through their numbering object.
        If Menu4101 <> 8402 And Menu4101 <> 8403 Then
            pmsessgballReplacein.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            pmsessgballReplacein.JK_NewMultiSeriesNo_All(frm.Text6, "", frm.Text1.Text, "", "replacein", "creditno", "creditdate", False, 0, frm.Handle.ToInt32, 0)
        End If
        frm.TextParty.Focus()
    End Sub
End Module
