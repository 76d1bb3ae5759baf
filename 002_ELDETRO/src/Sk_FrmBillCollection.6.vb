' Handles keyboard and focus events for a bill collection form. An account code box upper-cases
' letters. On Enter it either checks the code against the Party table or opens a pick list of
' accounts whose accounttype is 11 in MSHFlexGrid1. That grid supports type-ahead search by
' collecting keystrokes in Label21 and passing them to SK_ResetgridtextMultiColWnd_ListGrid. Every
' handler uses On Error Resume Next, so runtime errors are skipped silently.
Partial Friend Class Sk_FrmBillCollection
    Inherits System.Windows.Forms.Form

    Private Sub Text4_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text4.KeyPress
        On Error Resume Next
        Dim CNTRLKEY As Boolean
        Dim Wc As String = String.Empty
        ' Lowercase letters a–z (codes 97–122) become uppercase, e.g. 'b' (98) becomes 'B'.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = CChar(eventArgs.KeyChar.ToString.ToUpper)
        If Asc(eventArgs.KeyChar) = 13 Then
            ' A blank box forces the pick list; because Or does not short-circuit, SK_Strvalidate
            ' still runs even when the box is blank.
            CNTRLKEY = Text4.Text.Trim = ""
            If CNTRLKEY = True Or Not SK_Strvalidate(Text4, Text6, "Pcode", "Pname", "Party", G_Con, "") Then
                Wc = "Select Pname As B From Party Where accounttype = (11) Order By Pname"
                SK_Selectionwindow(Text4, Wc, "ACCOUNT LIST", G_Con, MSHFlexGrid1, 0)
                ' Validation runs again once the selection window returns, using whatever Text4
                ' now holds.
                SK_Strvalidate(Text4, Text6, "Pcode", "Pname", "Party", G_Con, "")
            Else
                ' Reached only when the typed code passes validation.
                DateFormatDll.Module1.KeyF(eventArgs)
            End If
        End If
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        Wc = Nothing
    End Sub


    Private Sub Text4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text4.Validating
        On Error Resume Next
        ' Setting Cancel keeps focus in Text4 until the code validates.
        If Not SK_Strvalidate(Text4, Text6, "Pcode", "Pname", "Party", G_Con, "") Then
            eventArgs.Cancel = True
        End If
    End Sub

    Private Sub MaskEdBox4_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MaskEdBox4.GotFocus
        On Error Resume Next
        MaskEdBox4.Focus()
        MaskEdBox4.SelectAll()
    End Sub

    Private Sub MaskEdBox2_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles MaskEdBox2.GotFocus
        On Error Resume Next
        MaskEdBox2.Focus()
        MaskEdBox2.SelectAll()
    End Sub

    Private Sub Command1_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&H80FF)
    End Sub

    Private Sub Command1_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Leave
        On Error Resume Next
        Command1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
    Private Sub Sk_FrmBillCollection_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Drops the P_Cl reference before forcing a garbage collection.
        P_Cl = Nothing
        GC.Collect()
    End Sub

    Private Sub Text20_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Text20.LocationChanged
        On Error Resume Next
        ' BeginInvoke defers SelectAll until the current event has finished.
        Me.BeginInvoke(New MethodInvoker(AddressOf selectAllBillWiseCollection))
    End Sub


    Private Sub selectAllBillWiseCollection()
        On Error Resume Next
        Text20.SelectAll()
    End Sub


    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal sender As Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next

        Dim cLen As Integer
        Dim G_PrevL As Integer
        'Handle keys
        Select Case e.keyAscii
            ' Enter, Tab and Esc fall through with no action, so the search text stays as it is.
            Case 13  'enter
            Case 9   'tab
            Case 27    'esc
            Case 8     'backspace
                ' Backspace removes the last character of the trimmed search text, e.g. "ABC"
                ' (length 3) keeps Left 2, giving "AB".
                cLen = Label21.Text.Trim.Length
                If cLen > 0 Then
                    G_PrevL = cLen - 1
                    Label21.Text = Microsoft.VisualBasic.Left(Trim(Label21.Text), G_PrevL)
                    Label21.Text = Label21.Text.ToUpper
                End If
                If Label21.Text.Trim = "" Then Label21.Text = ""
                Call SK_ResetgridtextMultiColWnd_ListGrid(MSHFlexGrid1, Label21, _
                        MSHFlexGrid1.Col, Label55)
                ' Tag keeps the shortened search text after a backspace, while any other key
                ' clears it below.
                Label21.Tag = Label21.Text
            Case Else
                'Concatenate Characters to SearchText
                Label21.Text = Label21.Text & Chr(e.keyAscii)
                Label21.Text = Label21.Text.ToUpper
                If Label21.Text.Trim = "" Then Label21.Text = ""
                Call SK_ResetgridtextMultiColWnd_ListGrid(MSHFlexGrid1, Label21, _
                        MSHFlexGrid1.Col, Label55)
                Label21.Tag = ""
        End Select

    End Sub

End Class
