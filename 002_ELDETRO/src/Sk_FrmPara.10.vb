' Event handlers for the parameter form's text boxes, plus a helper that edits one grid row and a
' close button. Each text box uses the same four handlers: Enter selects its text, saves its back
' colour in the shared Bckcolor field, paints it lime and writes help text into Label5; KeyDown
' passes the key to Keyb; KeyPress passes it to KeyF and then usually filters the character; Leave
' restores the colour and clears Label5. Because every box shares the one Bckcolor field, a box
' gets its own colour back only when its Leave runs before the next box's Enter overwrites that
' field. rK_EditParameter2 copies a grid row into the Rk_FrmParameter dialog, shows it modally,
' then refreshes the grid and puts the selection back on that row.
Imports DateFormatDll

Partial Friend Class Sk_FrmPara
    Inherits System.Windows.Forms.Form


    Private Sub txtshowcurrentbal_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtshowcurrentbal.Enter

        ' With On Error Resume Next, a failing line is skipped and the next one still runs, so the
        ' box can end up highlighted with no help text, or the reverse.
        On Error Resume Next
        txtshowcurrentbal.SelectAll()
        ' The colour is stored as an OLE colour integer, and Leave turns it back with FromOle; the
        ' value lasts only until the next Enter in any box.
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtshowcurrentbal.BackColor)
        txtshowcurrentbal.BackColor = System.Drawing.Color.Lime

        ' vbCr splits the help text into lines in Label5: one heading line, then one line for each
        ' allowed value (0, 1 and -1).
        Label5.Text = "Show Current Balance:->" & vbCr & "if value=0 then not show currentbalance Sale/Tout entry." & vbCr & "if value=1, press Ctrl+W on party textbox then show the CurrentBalance of Sale/Tout Entry." & vbCr & "if value=-1, press Ctrl+W or Lost Focus on party textbox then show the CurrentBalance of Sale/Tout Entry."
    End Sub

    Private Sub txtshowcurrentbal_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtshowcurrentbal.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
        ' Keyb sees the key first; Escape then moves focus to cmbDistStock, and of this file's
        ' KeyDown handlers only this one reacts to Escape.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then
            cmbDistStock.Focus()
        End If
    End Sub


    Private Sub txtshowcurrentbal_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtshowcurrentbal.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' KeyF runs first, then the typed character is replaced by the character whose code
        ' RkKeyvalidate returns for the original code, so that function alone decides what reaches
        ' the box.
        eventArgs.KeyChar = ChrW(Rk_ModParameter.RkKeyvalidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtshowcurrentbal_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtshowcurrentbal.Leave

        On Error Resume Next
        ' This puts back whatever Bckcolor holds now, which is the colour saved by the most recent
        ' Enter in any box.
        txtshowcurrentbal.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub


    Private Sub Txtshowsaleperson_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtshowsaleperson.Enter

        On Error Resume Next
        Txtshowsaleperson.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(Txtshowsaleperson.BackColor)
        Txtshowsaleperson.BackColor = System.Drawing.Color.Lime

        ' The help text lists 0, -1 and 2 as the allowed values; it does not offer 1 as a choice.
        Label5.Text = "Show Sale Person:->" & vbCr & "if value=0 then not show saleshowperson textbox in all entry." & vbCr & "if value=-1 then invoice wise salesperson of Sale Entry." & vbCr & "if value=2 then item wise salesperson of Sale Entry."
    End Sub

    Private Sub Txtshowsaleperson_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtshowsaleperson.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Txtshowsaleperson_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtshowsaleperson.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(Rk_ModParameter.RkKeyvalidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Txtshowsaleperson_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtshowsaleperson.Leave

        On Error Resume Next
        Txtshowsaleperson.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub Txtshowtoutsaleperson_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtshowtoutsaleperson.Enter

        On Error Resume Next
        Txtshowtoutsaleperson.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(Txtshowtoutsaleperson.BackColor)
        Txtshowtoutsaleperson.BackColor = System.Drawing.Color.Lime

        ' This box takes the same three values as the sales person box, but the help text applies
        ' them only to the Tout entry.
        Label5.Text = "Tout Show Sale Person:->" & vbCr & "If value=0 then not show saleshowperson textbox in Tout Entry." & vbCr & "If value=-1 then invoice wise salesperson of Tout Entry." & vbCr & "If value=2 then item wise salesperson of Tout Entry."
    End Sub

    Private Sub Txtshowtoutsaleperson_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txtshowtoutsaleperson.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Txtshowtoutsaleperson_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txtshowtoutsaleperson.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(Rk_ModParameter.RkKeyvalidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Txtshowtoutsaleperson_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txtshowtoutsaleperson.Leave

        On Error Resume Next
        Txtshowtoutsaleperson.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub TxtStoponpurexcise_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtStoponpurexcise.Enter

        On Error Resume Next
        TxtStoponpurexcise.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtStoponpurexcise.BackColor)
        TxtStoponpurexcise.BackColor = System.Drawing.Color.Lime

        Label5.Text = "STOP ON PUR EXCISE:->" & vbCr & "1 FOR PURCHASE ENTRY DISPLAY EXCESCOLUMN(2) FOR SALE ENTRY (0) FOR NOT DISPLAY SALE" & vbCr & "AND PURCHASE ENTRY."
    End Sub

    Private Sub TxtStoponpurexcise_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtStoponpurexcise.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub TxtStoponpurexcise_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtStoponpurexcise.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        ' Unlike the current balance and sales person boxes, this box filters keys through
        ' KeyValidate and not through Rk_ModParameter.RkKeyvalidate.
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    ''' <summary>
    ''' This handler has no On Error Resume Next, so an exception while restoring the colour is
    ''' raised here and is not skipped.
    ''' </summary>
    Private Sub TxtStoponpurexcise_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtStoponpurexcise.Leave
        TxtStoponpurexcise.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub


    Private Sub Txttdiststock_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txttdiststock.Enter

        On Error Resume Next
        Txttdiststock.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(Txttdiststock.BackColor)
        Txttdiststock.BackColor = System.Drawing.Color.Lime

        ' The help text gives -1 and 2 as the allowed values.
        Label5.Text = "TDISTSTOCK:->" & vbCr & "(-1) FOR ALL BATCH SHOW,2-FOR ONLY STOCK BATCH SHOW."
    End Sub


    Private Sub Txttdiststock_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Txttdiststock.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub Txttdiststock_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Txttdiststock.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Txttdiststock_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Txttdiststock.Leave

        On Error Resume Next
        Txttdiststock.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub txtTearSpaceReport_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTearSpaceReport.Enter

        On Error Resume Next
        txtTearSpaceReport.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtTearSpaceReport.BackColor)
        txtTearSpaceReport.BackColor = System.Drawing.Color.Lime

        ' The help text gives the tear space as a count: 9 for one printer type and 11 for the
        ' other.
        Label5.Text = "TEAR SPACE REPORT:->" & vbCr & "TVS PRINTER IN SPACE IN COUNT NUMBER (9) & EPSON (11)-(DURING REPORT)."
    End Sub

    Private Sub txtTearSpaceReport_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTearSpaceReport.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub txtTearSpaceReport_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTearSpaceReport.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub txtTearSpaceReport_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTearSpaceReport.Leave

        On Error Resume Next
        txtTearSpaceReport.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub

    Private Sub TxtUsePartydetail_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtUsePartydetail.Enter

        On Error Resume Next
        TxtUsePartydetail.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(TxtUsePartydetail.BackColor)
        TxtUsePartydetail.BackColor = System.Drawing.Color.Lime

        Label5.Text = "USE PARTY DETAIL:->" & vbCr & "IF VALUE IS GREATER THAN 0 THEN TAXES AND OTHER DETAILS OF PARTY WILL BE TAKEN FROM PARTY DETAIL."
    End Sub

    Private Sub TxtUsePartydetail_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtUsePartydetail.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub

    Private Sub TxtUsePartydetail_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtUsePartydetail.KeyPress
        On Error Resume Next
        ' Only KeyF runs here, and no validation call follows, so the typed character reaches the
        ' box unchanged.
        KeyF(eventArgs)

    End Sub
    ''' <summary>
    ''' Like the excise handler, this Leave handler has no error suppression.
    ''' </summary>
    Private Sub TxtUsePartydetail_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles TxtUsePartydetail.Leave
        TxtUsePartydetail.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
        Label5.Text = ""
    End Sub
    ''' <summary>
    ''' No help text is set here, so Label5 stays as the previous box's Leave left it, which is
    ''' empty.
    ''' </summary>
    Private Sub txtvat_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtvat.Enter

        On Error Resume Next
        txtvat.SelectAll()
        Bckcolor = System.Drawing.ColorTranslator.ToOle(txtvat.BackColor)
        txtvat.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub txtvat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtvat.KeyDown
        On Error Resume Next
        Keyb(eventArgs)
    End Sub
    Private Sub txtvat_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtvat.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub
    ''' <summary>
    ''' This only restores the colour and leaves Label5 as it is.
    ''' </summary>
    Private Sub txtvat_Leave(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles txtvat.Leave
        txtvat.BackColor = System.Drawing.ColorTranslator.FromOle(Bckcolor)
    End Sub
    ''' <summary>
    ''' The grid columns map to the dialog fields in this order: 0 is the name, 1 is value one, 2 is
    ''' value two and 3 is the used name. rowjk is passed ByRef but is only read.
    ''' </summary>
    Private Sub rK_EditParameter2(ByRef rowjk As Short)
        Rk_FrmParameter.Command1.Text = "&Modify"
        Rk_FrmParameter.TxtfieldName.Text = Rk_FlexGrid1.get_TextMatrix(rowjk, 0).Trim()
        ' Val reads only the leading number, so a cell holding "12abc" shows as "12" and a blank
        ' cell shows as "0".
        Rk_FrmParameter.Txtfieldvalue1.Text = Val(Rk_FlexGrid1.get_TextMatrix(rowjk, 1)).ToString
        Rk_FrmParameter.Txtfieldvalue2.Text = Rk_FlexGrid1.get_TextMatrix(rowjk, 2).Trim()
        Rk_FrmParameter.TxtfieldUsedName.Text = Rk_FlexGrid1.get_TextMatrix(rowjk, 3).Trim()
        ' The name box is locked, so in Modify mode only the values and the used name can be
        ' changed.
        Rk_FrmParameter.TxtfieldName.Enabled = False
        Rk_FrmParameter.Txtfieldvalue1.Focus()
        ' ShowDialog blocks until the dialog closes, so the grid refresh below runs only after the
        ' user has finished editing.
        Rk_FrmParameter.ShowDialog()
        Rk_FrmParameter.Close()
        ' The grid is resized, and then ReadParameter2 is called, before the selection is set, so
        ' rowjk is applied to the refreshed grid. This returns the user to the same row only if
        ' the row order stays the same.
        Rk_ResizeParaGrid()
        ReadParameter2()
        Rk_FlexGrid1.Row = rowjk
        Rk_FlexGrid1.Col = 0
        ' BringToFront makes sure the grid is on top before it takes focus, so keyboard input goes
        ' to it.
        Rk_FlexGrid1.BringToFront()
        Rk_FlexGrid1.Focus()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Dim Result As DialogResult
        ' Any answer other than Yes, including closing the message box, leaves the form open and
        ' unchanged.
        Result = MessageBox.Show("Are you sure?", "Close ???", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If Result = DialogResult.Yes Then
            ' All child controls are removed before Close is called, so no control handlers run
            ' during or after the close.
            Controls.Clear()
            Me.Close()
        End If
        ' Result is a local variable, so clearing it has no effect outside this method.
        Result = DialogResult.None
    End Sub


    Private Sub Sk_FrmPara_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' A full garbage collection is forced on every close, whether it is started by Button1 or
        ' by any other way of closing the form.
        GC.Collect()

    End Sub

End Class
