' Handles the keyboard, focus and wallet lookup behaviour of this payment-entry form, and reads
' the payment mode from the text of Text10. A box that gets focus turns lime and turns back to
' white when it loses focus, and the date boxes are expanded by Sk_Fulldate as they are left. With
' Text10 set to "WALLET" or "UPI", party names of account type 36 or 37 are loaded into a
' selection window, and the chosen name's code is written to lblwalletcode. A Down key in the
' amount boxes moves focus down the Text5 column, then the Text55 column, then to btnOk. Global
' flags such as focusFlagCur, NewPartyNameRplInOutFromMasterCalling and
' defaultBankAccountCreationPending pass state between these handlers and the code that sets them.
Option Strict Off
Option Explicit On
Imports ADODB
Imports DateFormatDll.Module1

Partial Public Class SK_FrmInvCamnt
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
#End Region

    ''' <summary>
    ''' Opens the wallet or UPI list when Enter is pressed in an empty name box, so a name already
    ''' typed is kept and Enter does not open the list again.
    ''' </summary>
    Private Sub txtWalletName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWalletName.KeyPress
        KeyF(e)
        ' Asc 13 is the carriage return that the Enter key produces in KeyPress.
        If Asc(e.KeyChar) = 13 Then
            If LTrim(RTrim(txtWalletName.Text)) = "" Then
                ' The match on Text10 is exact after trimming, so "wallet" in lower case opens
                ' nothing; 36 and 37 are the same account types that cmdCreateWallet_Click writes
                ' into TxtgroupNo.
                If LTrim(RTrim(Text10.Text)) = "WALLET" Then
                    mpShowWalletSelection(36)
                ElseIf LTrim(RTrim(Text10.Text)) = "UPI" Then
                    mpShowWalletSelection(37)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Enter path, a double-click opens the list even when the box already holds a name.
    ''' </summary>
    Private Sub txtWalletName_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWalletName.DoubleClick
        If LTrim(RTrim(Text10.Text)) = "WALLET" Then
            mpShowWalletSelection(36)
        ElseIf LTrim(RTrim(Text10.Text)) = "UPI" Then
            mpShowWalletSelection(37)
        End If
    End Sub

    Private Sub txtRefNo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRefNo.KeyDown
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub txtRefNo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRefNo.KeyPress
        KeyF(e)
    End Sub

    Private Sub txtWDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtWDate.KeyDown
        DateFormatDll.Module1.Keyb(e)
    End Sub

    Private Sub txtWDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWDate.KeyPress
        KeyF(e)
    End Sub
    
    ''' <summary>
    ''' Builds the list of party names for one account type, shows it through Sk_SelectionwindowTx,
    ''' then looks up the code of whatever name txtWalletName holds afterwards and moves on to
    ''' txtRefNo. It runs two separate queries: one for the list and one for the code of the chosen
    ''' name.
    ''' </summary>
    Sub mpShowWalletSelection(ByVal accounttype As Integer)
        Dim l_strsql As String
        Dim l_rs_Bill As Recordset

        Dim l_custlist As String
        Dim l_custcodelist As String
        Dim l_strqrytitle As String

        l_strqrytitle = ""
        ' Only 36 and 37 get a title; any other value leaves the title empty but still runs both
        ' queries for that type.
        If accounttype = 36 Then
            l_strqrytitle = "WALLET LIST"
        ElseIf accounttype = 37 Then
            l_strqrytitle = "UPI LIST"
        End If

        ' The district and groupaccount joins add no columns to the result, and because both are
        ' left outer joins every party of the type is listed, sorted by name.
        l_strsql = "Select Party.Pcode As Pcode,Party.Pname From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) " & _
                        "where Party.accounttype=" & Val(accounttype) & " Order By Party.Pname"

        l_custcodelist = ""
        l_custlist = ""

        Dim l_rs As New ADODB.Recordset
        l_rs.Open(l_strsql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' Names are joined with commas in Pname order, so rows "A", "B", "C" give "A,B,C"; with no
        ' rows the list stays "" and the selection window still opens.
        If l_rs.RecordCount > 0 Then
            l_rs.MoveFirst()
            Do While Not l_rs.EOF
                If l_custlist = "" Then
                    l_custlist = l_rs.Fields("pname").Value
                Else

                    l_custlist = l_custlist & "," & l_rs.Fields("pname").Value
                End If
                l_rs.MoveNext()
            Loop
        End If

        ' txtWalletName is passed twice, and the second query reads txtWalletName.Text, so the
        ' text the box holds when this call returns decides which code is looked up.
        Sk_SelectionwindowTx(txtWalletName, l_custlist, l_strqrytitle, txtWalletName)

        l_rs_Bill = New ADODB.Recordset

        ' The name match ignores case because both sides are upper-cased, and single quotes are
        ' doubled so a name like O'Neil stays inside the SQL string literal.
        l_strsql = "Select Party.Pcode As Pcode,Party.Pname From ((Party left outer join district on party.partydistrict = district.districtno) Left Outer Join groupaccount on Party.accounttype = groupaccount.groupaccno) where accounttype=" & Val(accounttype) & " and ucase(Party.Pname)='" & Replace(LTrim(RTrim(txtWalletName.Text.ToUpper)), "'", "''") & "' Order By Party.Pname"

        l_rs_Bill.Open(l_strsql, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

        ' With no match, lblwalletcode keeps its earlier value; with several parties of the same
        ' name, only the first row's pcode is used.
        If l_rs_Bill.RecordCount > 0 Then
            l_rs_Bill.MoveFirst()
            lblwalletcode.Text = l_rs_Bill.Fields("pcode").Value
        End If

        ' Focus moves to the reference number even when no code was found.
        txtRefNo.Focus()

    End Sub
    ''' <summary>
    ''' The Enter handlers that follow all mark the focused box in lime, and the matching Leave
    ''' handlers reset it, so only the active box stands out.
    ''' </summary>
    Private Sub txtAmount_Enter(sender As Object, e As EventArgs) Handles txtAmount.Enter
        txtAmount.BackColor = Color.Lime
    End Sub

    Private Sub Text9_Enter(sender As Object, e As EventArgs) Handles Text9.Enter
        Text9.BackColor = Color.Lime
    End Sub

    Private Sub MaskEdBox2_Enter(sender As Object, e As EventArgs) Handles MaskEdBox2.Enter
        MaskEdBox2.BackColor = Color.Lime
    End Sub

    Private Sub Text11_Enter(sender As Object, e As EventArgs) Handles Text11.Enter
        Text11.BackColor = Color.Lime
    End Sub

    Private Sub Text8_Enter(sender As Object, e As EventArgs) Handles Text8.Enter
        Text8.BackColor = Color.Lime
    End Sub

    Private Sub Text5_0_Enter(sender As Object, e As EventArgs) Handles Text5_0.Enter
        Text5_0.BackColor = Color.Lime
    End Sub

    Private Sub Text5_1_Enter(sender As Object, e As EventArgs) Handles Text5_1.Enter
        Text5_1.BackColor = Color.Lime
    End Sub

    Private Sub Text5_2_Enter(sender As Object, e As EventArgs) Handles Text5_2.Enter
        Text5_2.BackColor = Color.Lime
    End Sub

    Private Sub Text5_2_Leave(sender As Object, e As EventArgs) Handles Text5_2.Leave
        Text5_2.BackColor = Color.White
    End Sub

    Private Sub Text5_3_Enter(sender As Object, e As EventArgs) Handles Text5_3.Enter
        Text5_3.BackColor = Color.Lime
    End Sub

    Private Sub Text5_4_Enter(sender As Object, e As EventArgs) Handles Text5_4.Enter
        Text5_4.BackColor = Color.Lime
    End Sub

    Private Sub Text5_5_Enter(sender As Object, e As EventArgs) Handles Text5_5.Enter
        Text5_5.BackColor = Color.Lime
    End Sub

    Private Sub Text5_6_Enter(sender As Object, e As EventArgs) Handles Text5_6.Enter
        Text5_6.BackColor = Color.Lime
    End Sub

    Private Sub Text5_7_Enter(sender As Object, e As EventArgs) Handles Text5_7.Enter
        Text5_7.BackColor = Color.Lime
    End Sub

    Private Sub Text5_8_Enter(sender As Object, e As EventArgs) Handles Text5_8.Enter
        Text5_8.BackColor = Color.Lime
    End Sub

    Private Sub Text5_9_Enter(sender As Object, e As EventArgs) Handles Text5_9.Enter
        Text5_9.BackColor = Color.Lime
    End Sub

    Private Sub Text5_10_Enter(sender As Object, e As EventArgs) Handles Text5_10.Enter
        Text5_10.BackColor = Color.Lime
    End Sub

    Private Sub Text55_0_Enter(sender As Object, e As EventArgs) Handles Text55_0.Enter
        Text55_0.BackColor = Color.Lime
    End Sub

    Private Sub Text55_1_ImeModeChanged(sender As Object, e As EventArgs) Handles Text55_1.ImeModeChanged
        Text55_1.BackColor = Color.Lime
    End Sub

    Private Sub Text55_2_Enter(sender As Object, e As EventArgs) Handles Text55_2.Enter
        Text55_2.BackColor = Color.Lime
    End Sub

    Private Sub Text55_3_Enter(sender As Object, e As EventArgs) Handles Text55_3.Enter
        Text55_3.BackColor = Color.Lime
    End Sub

    Private Sub Text55_4_Enter(sender As Object, e As EventArgs) Handles Text55_4.Enter
        Text55_4.BackColor = Color.Lime
    End Sub

    Private Sub Text55_5_Enter(sender As Object, e As EventArgs) Handles Text55_5.Enter
        Text55_5.BackColor = Color.Lime
    End Sub

    Private Sub Text55_6_Enter(sender As Object, e As EventArgs) Handles Text55_6.Enter
        Text55_6.BackColor = Color.Lime
    End Sub

    Private Sub Text55_7_Enter(sender As Object, e As EventArgs) Handles Text55_7.Enter
        Text55_7.BackColor = Color.Lime
    End Sub

    Private Sub Text55_8_Enter(sender As Object, e As EventArgs) Handles Text55_8.Enter
        Text55_8.BackColor = Color.Lime
    End Sub

    Private Sub Text55_9_Enter(sender As Object, e As EventArgs) Handles Text55_9.Enter
        Text55_9.BackColor = Color.Lime
    End Sub

    Private Sub Text55_10_Enter(sender As Object, e As EventArgs) Handles Text55_10.Enter
        Text55_10.BackColor = Color.Lime
    End Sub

    Private Sub Text3_Enter(sender As Object, e As EventArgs) Handles txtAmtReceived.Enter
        txtAmtReceived.BackColor = Color.Lime
    End Sub

    Private Sub Text12_Enter(sender As Object, e As EventArgs) Handles txtAmtRefund.Enter
        txtAmtRefund.BackColor = Color.Lime
    End Sub

    Private Sub Text9_Leave(sender As Object, e As EventArgs) Handles Text9.Leave
        Text9.BackColor = Color.White
    End Sub

    Private Sub MaskEdBox2_Leave(sender As Object, e As EventArgs) Handles MaskEdBox2.Leave
        MaskEdBox2.BackColor = Color.White
        ' Sk_Fulldate runs here and again in MaskEdBox2_Validating, because Leave is raised before
        ' Validating when focus moves away.
        SK_G_Mod_Globalfunction.Sk_Fulldate(MaskEdBox2)
    End Sub

    Private Sub Text11_Leave(sender As Object, e As EventArgs) Handles Text11.Leave
        Text11.BackColor = Color.White
    End Sub

    Private Sub Text8_Leave(sender As Object, e As EventArgs) Handles Text8.Leave
        Text8.BackColor = Color.White
    End Sub

    Private Sub txtWalletName_Leave(sender As Object, e As EventArgs) Handles txtWalletName.Leave
        ' FromOle reads the value as BGR, so &HC0FFFF gives red FF, green FF and blue C0, a pale
        ' yellow; the wallet name box therefore keeps a marked colour after focus leaves, unlike
        ' the white boxes.
        txtWalletName.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub

    Private Sub txtRefNo_Leave(sender As Object, e As EventArgs) Handles txtRefNo.Leave
        txtRefNo.BackColor = Color.White
    End Sub

    Private Sub txtWDate_Leave(sender As Object, e As EventArgs) Handles txtWDate.Leave
        txtWDate.BackColor = Color.White
        SK_G_Mod_Globalfunction.Sk_Fulldate(txtWDate)
    End Sub

    Private Sub Text5_0_Leave(sender As Object, e As EventArgs) Handles Text5_0.Leave
        Text5_0.BackColor = Color.White
    End Sub

    Private Sub Text5_1_Leave(sender As Object, e As EventArgs) Handles Text5_1.Leave
        Text5_1.BackColor = Color.White
    End Sub

    Private Sub Text5_3_Leave(sender As Object, e As EventArgs) Handles Text5_3.Leave
        Text5_3.BackColor = Color.White
    End Sub

    Private Sub Text5_4_Leave(sender As Object, e As EventArgs) Handles Text5_4.Leave
        Text5_4.BackColor = Color.White
    End Sub

    Private Sub Text5_5_Leave(sender As Object, e As EventArgs) Handles Text5_5.Leave
        Text5_5.BackColor = Color.White
    End Sub

    Private Sub Text5_6_Leave(sender As Object, e As EventArgs) Handles Text5_6.Leave
        Text5_6.BackColor = Color.White
    End Sub

    Private Sub Text5_7_Leave(sender As Object, e As EventArgs) Handles Text5_7.Leave
        Text5_7.BackColor = Color.White
    End Sub

    Private Sub Text5_8_Leave(sender As Object, e As EventArgs) Handles Text5_8.Leave
        Text5_8.BackColor = Color.White
    End Sub

    Private Sub Text5_9_Leave(sender As Object, e As EventArgs) Handles Text5_9.Leave
        Text5_9.BackColor = Color.White
    End Sub

    Private Sub Text5_10_Leave(sender As Object, e As EventArgs) Handles Text5_10.Leave
        Text5_10.BackColor = Color.White
    End Sub

    Private Sub Text55_0_MouseMove(sender As Object, e As MouseEventArgs) Handles Text55_0.MouseMove
        Text55_0.BackColor = Color.White
    End Sub

    Private Sub Text55_1_SizeChanged(sender As Object, e As EventArgs) Handles Text55_1.SizeChanged
        Text55_1.BackColor = Color.White
    End Sub

    Private Sub Text55_2_Leave(sender As Object, e As EventArgs) Handles Text55_2.Leave
        Text55_2.BackColor = Color.White
    End Sub

    Private Sub Text55_3_Leave(sender As Object, e As EventArgs) Handles Text55_3.Leave
        Text55_3.BackColor = Color.White
    End Sub

    Private Sub Text55_4_Leave(sender As Object, e As EventArgs) Handles Text55_4.Leave
        Text55_4.BackColor = Color.White
    End Sub

    Private Sub Text55_5_Leave(sender As Object, e As EventArgs) Handles Text55_5.Leave
        Text55_5.BackColor = Color.White
    End Sub

    Private Sub Text55_6_Leave(sender As Object, e As EventArgs) Handles Text55_6.Leave
        Text55_6.BackColor = Color.White
    End Sub

    Private Sub Text55_7_Leave(sender As Object, e As EventArgs) Handles Text55_7.Leave
        Text55_7.BackColor = Color.White
    End Sub

    Private Sub Text55_8_Leave(sender As Object, e As EventArgs) Handles Text55_8.Leave
        Text55_8.BackColor = Color.White
    End Sub

    Private Sub Text55_9_Leave(sender As Object, e As EventArgs) Handles Text55_9.Leave
        Text55_9.BackColor = Color.White
    End Sub

    Private Sub Text55_10_Leave(sender As Object, e As EventArgs) Handles Text55_10.Leave
        Text55_10.BackColor = Color.White
    End Sub

    Private Sub txtWalletName_Enter(sender As Object, e As EventArgs) Handles txtWalletName.Enter
        txtWalletName.BackColor = Color.Lime

        ' A name left in this global by another form is copied into the box once and then cleared,
        ' so a later visit to the box does not overwrite it again.
        If NewPartyNameRplInOutFromMasterCalling <> "" Then
            txtWalletName.Text = NewPartyNameRplInOutFromMasterCalling
            NewPartyNameRplInOutFromMasterCalling = ""
        End If


        ' Clears the flag that cmdCreateWallet_Click sets, so returning to the wallet name box
        ' marks the create step as done.
        If focusFlagCur = True Then
            focusFlagCur = False
        End If
    End Sub

    Private Sub txtRefNo_Enter(sender As Object, e As EventArgs) Handles txtRefNo.Enter
        txtRefNo.BackColor = Color.Lime
    End Sub

    Private Sub txtWDate_Enter(sender As Object, e As EventArgs) Handles txtWDate.Enter
        txtWDate.BackColor = Color.Lime
    End Sub

    Private Sub Text55_0_Leave(sender As Object, e As EventArgs) Handles Text55_0.Leave
        Text55_0.BackColor = Color.White
    End Sub

    Private Sub Text55_1_Enter(sender As Object, e As EventArgs) Handles Text55_1.Enter
        Text55_1.BackColor = Color.Lime
    End Sub

    Private Sub Text55_1_Leave(sender As Object, e As EventArgs) Handles Text55_1.Leave
        Text55_1.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Opens Form16 as an MDI child to create a new wallet or UPI party, with its account group
    ''' preset from Text10.
    ''' </summary>
    Private Sub cmdCreateWallet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCreateWallet.Click
        ' With Resume Next, a step that fails is skipped and the remaining steps still run, so the
        ' form can open with only part of this setup applied.
        On Error Resume Next

        ToChild(Me.Handle.ToInt32, Form16.Handle.ToInt32)
        PartyCre = 1

        ' Keeps a reference to txtWalletName in a global so other code can reach this box after
        ' the new party is saved.
        globalPartyCtr = txtWalletName

        Menu16 = 701
        Form16.MdiParent = Me
        Form16.Combo2.Enabled = False

        ' The group is written after PartyLoad, so whatever PartyLoad put in Combo2 and TxtgroupNo
        ' is replaced; Combo2 was disabled just before, so the preset group cannot be changed from
        ' the combo.
        PartyLoad(Form16)
        Form16.Width = 774
        Form16.Height = 589
        Form16.AutoSize = False

        ' If Text10 is neither "WALLET" nor "UPI", Combo2 and TxtgroupNo keep what PartyLoad left
        ' in them.
        If Text10.Text.Trim = "WALLET" Then
            Form16.Combo2.Text = "WALLET"
            Form16.TxtgroupNo.Text = "36"

        ElseIf Text10.Text.Trim = "UPI" Then
            Form16.Combo2.Text = "UPI"
            Form16.TxtgroupNo.Text = "37"

        End If

        ' Stays True until txtWalletName next gets focus, where txtWalletName_Enter clears it.
        focusFlagCur = True
    End Sub

    ''' <summary>
    ''' e.Cancel is never set, so validation only reformats the date and never keeps focus in the
    ''' box.
    ''' </summary>
    Private Sub txtWDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtWDate.Validating
        SK_G_Mod_Globalfunction.Sk_Fulldate(txtWDate)
    End Sub

    Private Sub MaskEdBox2_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaskEdBox2.Validating
        SK_G_Mod_Globalfunction.Sk_Fulldate(MaskEdBox2)
    End Sub

    Private Sub Text5_0_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_0.KeyUp
        ' And binds tighter than Or, so this reads (Control And Down) Or Down and is true for any
        ' Down key, with or without Ctrl; for example Ctrl+Down and plain Down both move focus.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            ' Down from Text5_0 skips Text5_1 and goes to Text5_2, and Text5_1 also leads to
            ' Text5_2.
            Text5_2.Focus()
        End If
    End Sub

    Private Sub Text5_1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_1.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_2.Focus()
        End If
    End Sub

    Private Sub Text5_2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_2.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_3.Focus()
        End If
    End Sub

    Private Sub Text5_3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_3.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_4.Focus()
        End If

    End Sub

    Private Sub Text5_4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_4.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_5.Focus()
        End If

    End Sub

    Private Sub Text5_5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_5.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_6.Focus()
        End If

    End Sub

    Private Sub Text5_6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_6.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_7.Focus()
        End If

    End Sub

    Private Sub Text5_7_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_7.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_8.Focus()
        End If

    End Sub

    Private Sub Text5_8_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_8.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_9.Focus()
        End If

    End Sub

    Private Sub Text5_9_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_9.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_10.Focus()
        End If

    End Sub

    ''' <summary>
    ''' The amount box starts the Down chain: txtAmount, Text5_0, then Text5_2 to Text5_10.
    ''' </summary>
    Private Sub txtAmount_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAmount.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text5_0.Focus()
        End If

    End Sub

    Private Sub cmbDefAcc_Enter(sender As Object, e As EventArgs) Handles cmbDefAcc.Enter
        cmbDefAcc.BringToFront()

        ' The flag is cleared before the account combo is reloaded, so the reload and the dropdown
        ' happen once for each time the flag is set.
        If defaultBankAccountCreationPending = True Then
            defaultBankAccountCreationPending = False
            ' Both calls receive the payment mode from Text10, and the list is opened only after
            ' they have filled it.
            modinvamt.mpAccDetailsCombo(Me, Text10.Text)
            modinvamt.ShowDefaultAccInfoMulti(Me, Text10.Text, 1)
            cmbDefAcc.DroppedDown = True
        End If
    End Sub

    Private Sub dgvPaymentInfo_DoubleClick(sender As Object, e As EventArgs) Handles dgvPaymentInfo.DoubleClick
        On Error Resume Next

        ' A form tagged "CURRENCY_VIEW_ONLY" ignores double-clicks, so its grid rows cannot be
        ' edited; Convert.ToString turns a Nothing tag into "", which lets editing go ahead.
        If Convert.ToString(Me.Tag) = "CURRENCY_VIEW_ONLY" Then
            Exit Sub
        End If

        Dim l_grid_Index As Integer
        l_grid_Index = 0

        ' With no current row, index 0 is passed, so the first row is the one edited.
        If dgvPaymentInfo.CurrentRow IsNot Nothing Then
            l_grid_Index = dgvPaymentInfo.CurrentRow.Index
        End If

        modinvamt.mpEditCollection(Me, l_grid_Index, 0)

        ' After editing, cash returns focus to the mode box; a blank mode goes to Command4 and any
        ' other mode goes to btnOk; the cash check ignores case here.
        If Text10.Text.ToUpper = "CASH" Then
            Text10.Focus()
        Else

            If Trim(Text10.Text) = "" Then
                Command4.Focus()
            Else
                btnOk.Focus()
            End If
        End If
    End Sub

    Private Sub Text5_10_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text5_10.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            ' The Text5 column ends here, and Down carries on to the top of the Text55 column.
            Text55_0.Focus()
        End If

    End Sub


    Private Sub Text55_0_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_0.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            ' Down from Text55_0 skips Text55_1 and goes to Text55_2, the same pattern as the
            ' Text5 column.
            Text55_2.Focus()
        End If

    End Sub

    Private Sub Text55_2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_2.KeyUp
        ' Resume Next means an error raised while moving focus is ignored and the key-up ends
        ' quietly.
        On Error Resume Next

        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_3.Focus()
        End If

    End Sub

    Private Sub Text55_3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_3.KeyUp
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_4.Focus()
        End If

    End Sub

    Private Sub Text55_4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_4.KeyUp
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_5.Focus()
        End If
    End Sub

    Private Sub Text55_5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_5.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_6.Focus()
        End If
    End Sub

    Private Sub Text55_6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_6.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_7.Focus()
        End If
    End Sub

    Private Sub Text55_7_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_7.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_8.Focus()
        End If
    End Sub

    Private Sub Text55_8_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_8.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_9.Focus()
        End If
    End Sub

    Private Sub Text55_9_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_9.KeyUp
        On Error Resume Next
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            Text55_10.Focus()
        End If
    End Sub

    Private Sub Text55_10_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text55_10.KeyUp
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.Down Or eventArgs.KeyCode = System.Windows.Forms.Keys.Down Then
            ' The last box of the Text55 column hands focus to btnOk.
            btnOk.Focus()
        End If
    End Sub
   
    ''' <summary>
    ''' Marks the auto-denomination check box in yellow with black text while it has focus, and when
    ''' focus leaves restores a background that blends with its container and blue text.
    ''' </summary>
    Private Sub mpSetAutoCurrencyHighlight(ByVal hasFocus As Boolean)
        On Error Resume Next

        If hasFocus = True Then
            chkAutoCurrencyDeno.BackColor = Color.Yellow
            chkAutoCurrencyDeno.ForeColor = Color.Black
        Else
            ' Borrowing the parent's back colour blends the box with its container; without a
            ' parent it falls back to Transparent.
            If chkAutoCurrencyDeno.Parent IsNot Nothing Then
                chkAutoCurrencyDeno.BackColor = chkAutoCurrencyDeno.Parent.BackColor
            Else
                chkAutoCurrencyDeno.BackColor = Color.Transparent
            End If

            chkAutoCurrencyDeno.ForeColor = Color.Blue

        End If

    End Sub

    Private Sub chkAutoCurrencyDeno_Enter(sender As Object, e As EventArgs) Handles chkAutoCurrencyDeno.Enter
        mpSetAutoCurrencyHighlight(True)
    End Sub

    Private Sub chkAutoCurrencyDeno_Leave(sender As Object, e As EventArgs) Handles chkAutoCurrencyDeno.Leave
        mpSetAutoCurrencyHighlight(False)
    End Sub

    Private Sub chkAutoCurrencyDeno_KeyDown(sender As Object, e As KeyEventArgs) Handles chkAutoCurrencyDeno.KeyDown
        On Error Resume Next
        ' Escape goes back to txtAmtReceived; Enter, Page Down (Keys.Next) and Tab move forward
        ' based on the payment mode and the check box.
        If e.KeyCode = Keys.Escape Then
            txtAmtReceived.Focus()
        ElseIf e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Next Or e.KeyCode = Keys.Tab Then

            If Text10.Text.ToUpper = "CASH" Then

                ' For cash, an unchecked box sends focus to Text5_0 at the top of the Text5
                ' column, while a checked box sends it to txtAmount; any other mode goes straight
                ' to btnOk.
                If chkAutoCurrencyDeno.Checked = False Then
                    Text5_0.Focus()
                Else
                    txtAmount.Focus()
                End If

            Else
                btnOk.Focus()
            End If
        End If
    End Sub
End Class
