' Handles the loyalty-redemption and TCS-account parts of a footer-detail form. Typing redeemable
' points into txtRPoints spreads them over the rows of dg to price them. It then replaces a single
' negative loyalty line in MSHFlexGrid1 and re-totals column 3 of that grid into Text12. The TCS
' account and its percentage are saved to and reloaded from the parameter2 table through G_OleCon,
' the cached PartyTableAll or a direct query. The TextParty handlers tie account lookup,
' validation and an adjustment message to the flags chkAccountBox and cdm.
Imports System.Data.OleDb
Imports DateFormatDll.Module1

Partial Friend Class SK_FrmFooterdetail
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so its Handles clauses below attach; its text is what
    ''' SaveTCSAccountNoInParameter stores as FiledUsedName and what dmGetTCSAccount reloads.
    ''' </summary>
    Public WithEvents txtTcsPer As System.Windows.Forms.TextBox

    ''' <summary>
    ''' LblUAmount.Tag works as a one-shot skip flag: any code that sets it to a non-empty value
    ''' before changing the points text stops the footer grid from being rebuilt for that one
    ''' change. The Tag is then cleared so the next edit rebuilds normally.
    ''' </summary>
    Private Sub txtRPoints_TextChanged(sender As Object, e As EventArgs) Handles txtRPoints.TextChanged
        asCalcLoyaltyUsedAmount()
        If LblUAmount.Tag = "" Then
            asAddLoyaltyAcInFooterDetails()
        End If
        LblUAmount.Tag = ""
    End Sub
    ''' <summary>
    ''' Every dg row's used-points (cell 6) and used-amount (cell 7) are reset first. Points are
    ''' then taken one at a time, row by row, until the requested count is reached. Cell 4 is a
    ''' row's available points and cell 5 its value per point. For example, a request of 4 against
    ''' rows (3 pts @ 0.50) and (5 pts @ 0.25) gives row 1: 3 and 1.50, row 2: 1 and 0.25, and a
    ''' label of 1.75. A request larger than all rows combined simply uses every point.
    ''' </summary>
    Sub asCalcLoyaltyUsedAmount()
        Dim L_UAmt As Double = 0
        Dim L_Points As Integer = 0
        Dim I As Integer
        For I = 0 To dg.RowCount - 1
            dg.Rows(I).Cells(6).Value = 0
            dg.Rows(I).Cells(7).Value = 0
        Next
        If Val(txtRPoints.Text) = 0 Then
            LblUAmount.Text = "0.00"
        Else
            For I = 0 To dg.RowCount - 1
                dg.Rows(I).Cells(6).Value = 0
                dg.Rows(I).Cells(7).Value = 0
                For j As Integer = 0 To dg.Rows(I).Cells(4).Value - 1
                    L_UAmt = L_UAmt + (1 * dg.Rows(I).Cells(5).Value)
                    L_Points = L_Points + 1
                    dg.Rows(I).Cells(6).Value = dg.Rows(I).Cells(6).Value + 1
                    dg.Rows(I).Cells(7).Value = dg.Rows(I).Cells(7).Value + (1 * dg.Rows(I).Cells(5).Value)
                    If L_Points = Val(txtRPoints.Text) Then
                        Exit For
                    End If
                Next
                ' The inner loop's Exit For leaves only that row, so the same check is needed
                ' again to stop the outer loop.
                If L_Points = Val(txtRPoints.Text) Then
                    Exit For
                End If
            Next
            LblUAmount.Text = Format(L_UAmt, "#####0.00")
        End If
    End Sub
    ''' <summary>
    ''' Row 0 is treated as the header, so every scan starts at row 1. Column 5 holds the loyalty
    ''' account code from lblLoyalityAc.Tag, and at most the first matching row is removed before a
    ''' new one is added.
    ''' </summary>
    Sub asAddLoyaltyAcInFooterDetails()
        Dim I As Integer
        Dim R As Integer
        Dim IntRows As Integer = 0
        R = 0
        For I = 1 To MSHFlexGrid1.Rows - 1
            If Val(MSHFlexGrid1.get_TextMatrix(I, 5)) = Val(lblLoyalityAc.Tag) Then
                MSHFlexGrid1.set_TextMatrix(I, 0, "")
                MSHFlexGrid1.set_TextMatrix(I, 3, "")
                MSHFlexGrid1.set_TextMatrix(I, 4, "")
                MSHFlexGrid1.set_TextMatrix(I, 5, "")
                R = I
                Exit For
            End If
        Next
        ' set_RowPosition(I, I-1) moves each later row up one place, so the blanked row sinks to
        ' the bottom. Shrinking Rows by one then drops it.
        If R > 0 Then
            For I = R + 1 To MSHFlexGrid1.Rows - 1
                MSHFlexGrid1.set_RowPosition(I, I - 1)
            Next
            MSHFlexGrid1.Rows = MSHFlexGrid1.Rows - 1
            R = 0
        End If
        If Val(txtRPoints.Text) = 0 Then
            Text12.Text = "0"
            For I = 1 To MSHFlexGrid1.Rows - 1
                Text12.Text = Val(Text12.Text) + Val(MSHFlexGrid1.get_TextMatrix(I, 3))
            Next
        Else
            ' When the request exceeds LblRPoints, the old loyalty line has already been removed
            ' and none is added; the Validating handler below stops focus leaving in that case. R
            ' is always 0 here, so the inner test always passes.
            If Val(txtRPoints.Text) <= Val(LblRPoints.Text) Then
                If R = 0 Then
                    MSHFlexGrid1.Rows = MSHFlexGrid1.Rows + 1
                    R = 0
                    R = MSHFlexGrid1.Rows - 1
                    MSHFlexGrid1.set_TextMatrix(R, 0, lblLoyalityAc.Text.Trim)
                    ' The used amount is stored negated so it reduces the Text12 total. A label of
                    ' 1.75 becomes "-1.75" in column 3.
                    MSHFlexGrid1.set_TextMatrix(R, 3, (Val(LblUAmount.Text) * -1).ToString)
                    MSHFlexGrid1.set_TextMatrix(R, 4, "LOYALTY POINT: " & Val(txtRPoints.Text).ToString)
                    MSHFlexGrid1.set_TextMatrix(R, 5, Val(lblLoyalityAc.Tag).ToString)
                End If
            End If
            Text12.Text = "0"
            For I = 1 To MSHFlexGrid1.Rows - 1
                Text12.Text = Val(Text12.Text) + Val(MSHFlexGrid1.get_TextMatrix(I, 3))
            Next
        End If
    End Sub

    ''' <summary>
    ''' Setting Handled on every key makes this and the next two boxes reject typed input, while
    ''' code can still set their text.
    ''' </summary>
    Private Sub txtVRP_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtVRP.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtRemPoint_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRemPoint.KeyPress
        e.Handled = True
    End Sub

    Private Sub txtRemPointValue_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtRemPointValue.KeyPress
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Cancelling keeps focus in the box until the request is within LblRPoints. For example, 120
    ''' against 100 available is refused.
    ''' </summary>
    Private Sub txtRPoints_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRPoints.Validating
        If Val(txtRPoints.Text) > Val(LblRPoints.Text) Then
            MsgBox("You Can Not Redeem Point Greater To Available Redeemable Points." & vbCrLf & "Redeemable Points: " & LblRPoints.Text, MsgBoxStyle.Information, "Invalid Points")
            e.Cancel = True
        End If
    End Sub

    Private Sub txtRPoints_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRPoints.GotFocus
        txtRPoints.SelectAll()
    End Sub

    ''' <summary>
    ''' After KeyValidateSpecialChar's own mapping, only digits, Backspace (Chr 8) and Enter (Chr
    ''' 13) pass through; every other key is replaced.
    ''' </summary>
    Private Sub txtRPoints_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRPoints.KeyPress
        Dim Pp As String

        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))

        Pp = String.Empty
        Pp = "0123456789" + Chr(Keys.Back) + Chr(Keys.Return)
        If InStr(Pp, Chr(Asc(e.KeyChar))) = 0 Then
            e.KeyChar = ""
        Else
            e.KeyChar = ChrW(Asc(e.KeyChar))
        End If
    End Sub

    ''' <summary>
    ''' The link's own caption is the toggle state, so both literals must stay identical to the
    ''' compared string or the grid would never hide again.
    ''' </summary>
    Private Sub LlblShowLDetails_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LlblShowLDetails.LinkClicked
        If LlblShowLDetails.Text = "Show Loyalty Deployement Details" Then
            dg.Visible = True
            LlblShowLDetails.Text = "Hide Loyalty Deployement Details"
        Else
            dg.Visible = False
            LlblShowLDetails.Text = "Show Loyalty Deployement Details"
        End If
    End Sub

    ''' <summary>
    ''' Blank name or code means "remove the setting", but only after confirmation and only if a row
    ''' exists. Otherwise the user is told to pick an account. Saving always deletes before
    ''' inserting, so parameter2 keeps a single TcsAccountNo row. The shared connection is opened if
    ''' closed and is left open afterwards.
    ''' </summary>
    Private Sub SaveTCSAccountNoInParameter()
        Dim SqlStr As String = String.Empty
        Dim Sqlcmd As New OleDbCommand
        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.Open()
        End If
        If txtTcsParty.Text = "" Or txtTcsPcode.Text = "" Then
            Dim dr() As DataRow
            dr = GetParameter2DataTable("fieldname1='TcsAccountNo'", True, 0, False)
            If dr.Length > 0 Then
                Dim result As DialogResult
                result = MessageBox.Show("Are You Sure To Remove TCS Account Setting?", "TCS Setting", MessageBoxButtons.YesNo)
                If result = DialogResult.Yes Then
                    SqlStr = "Delete from parameter2 where  FieldName1='TcsAccountNo'"
                    Sqlcmd = New OleDbCommand(SqlStr, G_OleCon)
                    Sqlcmd.ExecuteNonQuery()
                    txtTcsParty.Clear()
                    txtTcsPcode.Clear()
                Else
                End If
            Else
                MessageBox.Show("Please Select Account For Configure.")
                txtTcsParty.Focus()
            End If
        Else
            ' Val turns non-numeric text into 0, and the Integer keeps the concatenated SQL value
            ' purely numeric. The percentage goes in as an OleDb positional "?" parameter instead.
            Dim AccountNo As Integer = Val(txtTcsPcode.Text)
            SqlStr = "Delete from parameter2 where  FieldName1='TcsAccountNo'"
            Sqlcmd = New OleDbCommand(SqlStr, G_OleCon)
            Sqlcmd.ExecuteNonQuery()
            SqlStr = "Insert into parameter2(FieldName1,FieldValue1,FiledValue2,FiledUsedName) values ('TcsAccountNo',1,'" & AccountNo & "',?)"
            Sqlcmd = New OleDbCommand(SqlStr, G_OleCon)
            Sqlcmd.Parameters.AddWithValue("?", txtTcsPer.Text)
            Sqlcmd.ExecuteNonQuery()
            Dim dr() As DataRow
            dr = GetParameter2DataTable("fieldname1='TcsAccountNo'", True, 2000, False)
            MessageBox.Show("Setting Saved Successfully.")
        End If
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        SaveTCSAccountNoInParameter()
    End Sub

    ''' <summary>
    ''' On Error Resume Next lets any failure in KeyF or KeyValidateNegative be skipped without
    ''' stopping the key.
    ''' </summary>
    Private Sub txtTcsPer_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTcsPer.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(e)
        e.KeyChar = ChrW(KeyValidateNegative(Asc(e.KeyChar)))
    End Sub

    Private Sub txtTcsPer_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTcsPer.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub txtTcsPer_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTcsPer.Enter
        txtTcsPer.SelectAll()
        txtTcsPer.BackColor = Color.Lime
    End Sub

    ''' <summary>
    ''' A blank box is allowed. Other non-numeric text, or a number outside -100 to 100, keeps
    ''' focus: 150 or -101 is refused, while -5 is accepted.
    ''' </summary>
    Private Sub txtTcsPer_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTcsPer.Validating
        On Error Resume Next
        If IsNumeric(txtTcsPer.Text) = False Then
            If txtTcsPer.Text.Trim.Length > 0 Then
                e.Cancel = True
            End If
        Else
            If Val(txtTcsPer.Text) > 100 Then
                e.Cancel = True
            ElseIf Val(txtTcsPer.Text) < -100 Then
                e.Cancel = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Comparison binds tighter than And, so this reads as Control held and the key being A. With
    ''' data rows present, focus jumps to the first data cell and highlights it.
    ''' </summary>
    Private Sub TextParty_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextParty.KeyDown
        On Error Resume Next
        If e.Control And e.KeyCode = Keys.A Then
            If MSHFlexGrid1.Rows > 1 Then
                MSHFlexGrid1.Focus()
                MSHFlexGrid1.Row = 1
                MSHFlexGrid1.Col = 0
                MSHFlexGrid1.CellBackColor = Color.Yellow
            End If
        End If
        If e.KeyCode = Keys.Escape Then
            ' A true cdm swallows exactly one Escape and is cleared, so only the next Escape moves
            ' focus to Command2.
            If cdm = True Then
                cdm = False
                Exit Sub
            End If
            Command2.Focus()
        End If
    End Sub

    Private Sub TextParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextParty.KeyPress
        On Error Resume Next
        ' Codes 97–122 are a–z, so typed lowercase letters are upper-cased. Enter on an empty box
        ' opens the account list instead of moving on.
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then e.KeyChar = ChrW(Asc(UCase(Chr(Asc(e.KeyChar)))))
        If Asc(e.KeyChar) = 13 Then
            If TextParty.Text = "" Then
                dmAccountListForFooterDetail(Me)
            Else
                KeyF(e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' K_Return_ExtraAdj gets the Text7 amount and the party code. Text5 and Text6 are overwritten
    ''' only when it leaves non-empty strings. If txtPcode.Text is not a valid integer, the
    ''' conversion fails, Resume Next skips it, and PCode stays 0.
    ''' </summary>
    Private Sub TextParty_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextParty.Leave
        On Error Resume Next
        Dim MsgTitle As String = String.Empty
        Dim MsgStr As String = String.Empty
        Dim LcAmt As Double = Val(Text7.Text)
        Dim PCode As Integer = txtPcode.Text
        MsgStr = ""
        MsgTitle = ""
        K_Return_ExtraAdj(LcAmt, PCode, MsgStr, MsgTitle)
        If MsgStr <> "" Then
            Text5.Text = MsgStr
        End If
        If MsgTitle <> "" Then
            Text6.Text = MsgTitle
        End If
        MsgTitle = Nothing
        MsgStr = Nothing
        PCode = 0
        LcAmt = 0
    End Sub

    Private Sub TextParty_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextParty.DoubleClick
        dmAccountListForFooterDetail(Me)
    End Sub

    ''' <summary>
    ''' chkAccountBox makes the list pop up automatically only once while TextParty is empty. The
    ''' form's KeyUp clears it once another control is active, re-arming the popup.
    ''' </summary>
    Private Sub TextParty_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextParty.GotFocus
        If chkAccountBox = False And TextParty.Text.Trim = "" Then
            chkAccountBox = True
            dmAccountListForFooterDetail(Me)
        End If
    End Sub

    ''' <summary>
    ''' Blank is allowed. Non-blank text must match a pname in the party table through
    ''' SK_Strvalidate, which is passed txtPcode alongside the name box.
    ''' </summary>
    Private Sub TextParty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles TextParty.Validating
        On Error Resume Next
        If TextParty.Text.Trim <> "" Then
            If SK_Strvalidate(TextParty, txtPcode, "pcode", "pname", "party", G_Con, "") = False Then
                MessageBox.Show("Please Select Valid Account.")
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub SK_FrmFooterdetail_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        If Me.ActiveControl.Name <> TextParty.Name Then
            chkAccountBox = False
        End If
    End Sub

    Private Sub Text4_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text4.Leave
        On Error Resume Next
        Text4.BackColor = Color.White
    End Sub

    Private Sub Text5_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text5.Leave
        On Error Resume Next
        Text5.BackColor = Color.White
    End Sub

    Private Sub Text8_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text8.Leave
        Text8.BackColor = Color.White
    End Sub

    Private Sub txtTcsPer_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTcsPer.Leave
        On Error Resume Next
        txtTcsPer.BackColor = Color.White
    End Sub

    Private Sub txtTcsParty_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTcsParty.KeyPress
        If Asc(e.KeyChar) = 13 Then
            dmAccountListForTCSFooterDetail(Me)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same rule as TextParty but fills txtTcsPcode, the code that
    ''' SaveTCSAccountNoInParameter later stores.
    ''' </summary>
    Private Sub txtTcsParty_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTcsParty.Validating
        If txtTcsParty.Text.Trim <> "" Then
            If SK_Strvalidate(txtTcsParty, txtTcsPcode, "pcode", "pname", "party", G_Con, "") = False Then
                MessageBox.Show("Please Select Valid Account.")
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub txtTcsParty_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTcsParty.DoubleClick
        On Error Resume Next
        dmAccountListForTCSFooterDetail(Me)
    End Sub

    ''' <summary>
    ''' The saved setting is read first, and FiledValue2 is the party code. When PartyTableAll holds
    ''' rows, the party is looked up there, and nothing is filled if the code is absent. Otherwise
    ''' the party table is queried directly.
    ''' </summary>
    Private Sub dmGetTCSAccount()
        Dim StrSql As String = String.Empty
        Dim dr() As DataRow
        Dim dr1() As DataRow
        Dim dt As New DataTable
        dr = GetParameter2DataTable("FieldName1='TcsAccountNo'", False, 0, False)
        If dr.Length > 0 Then
            If PartyTableAll.Rows.Count > 0 Then
                dr1 = PartyTableAll.Select("pcode=" & Val(dr(0)("FiledValue2")))
                If dr1.Length > 0 Then
                    txtTcsParty.Text = dr1(0)("pname")
                    txtTcsPcode.Text = dr1(0)("pcode")
                    txtTcsPer.Text = dr(0)("FiledUsedName")
                End If
            Else
                Try
                    StrSql = "select pname,pcode from party where pcode =(select FiledValue2 from parameter2 where FieldName1='TcsAccountNo')"
                    Dim da As New OleDbDataAdapter(StrSql, ADOStrcnn)
                    da.Fill(dt)
                    ' With no matching party, Rows(0) throws and the empty Catch leaves all three
                    ' boxes as they were.
                    txtTcsParty.Text = dt.Rows(0).Item("pname")
                    txtTcsPcode.Text = dt.Rows(0).Item("pcode")
                    txtTcsPer.Text = dr(0)("FiledUsedName")
                Catch ex As Exception
                End Try
            End If
        End If
    End Sub
End Class
