' Event handlers for a replace form with two mirrored halves: an in side built around Text6,
' Text7, txtStripBoxLocation, PmsUCMultiUnit1 and dtMUnitrplinoutIn, and an out side built around
' Text54, Text49, txtstriploacationout, PmsUCMultiUnit2 and dtMUnitrplinoutout. The handlers turn
' keys into navigation (Enter goes to KeyF, arrows and paging keys to Keyb or to named controls),
' open selection lists, and check entries against the taxplan table through SK_Strvalidate,
' cancelling Validating so focus stays put until the entry is accepted. Focused boxes turn Lime
' and revert to White when they lose focus. Each handler begins with On Error Resume Next, so a
' failing statement is skipped and the next one still runs. Closing the form resets shared state
' and releases the companion forms.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports DateFormatDll

Partial Friend Class SK_FrmReplaceInOut
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Control that gets focus back when Escape closes AxMSHFlexGrid1; if it is Nothing, the Focus
    ''' call fails and On Error Resume Next carries on with the read-only checks.
    ''' </summary>
    Dim TempCtrl As Control
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command12 As System.Windows.Forms.Button
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents TextBox2 As System.Windows.Forms.TextBox
    Public WithEvents txtPrdDisc As System.Windows.Forms.TextBox
    Public WithEvents Frame15 As System.Windows.Forms.GroupBox
    Public WithEvents txtmstrDisc As System.Windows.Forms.TextBox
    Friend WithEvents MstrTaxCombo As System.Windows.Forms.TextBox
    Friend WithEvents TextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents PmsUCMultiUnit1 As pmsUCMultiUnit
    Public WithEvents txtstriploacationout As System.Windows.Forms.TextBox
    Public WithEvents PmsUCMultiUnit2 As pmsUCMultiUnit
    ''' <summary>
    ''' Letters a to z (codes 97 to 122) become uppercase, so typing m (109) enters M. Enter on a
    ''' blank box opens the billing-on list, and Enter on a filled box goes to KeyF.
    ''' </summary>
    Private Sub txtoutbillingon_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtoutbillingon.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        Dim somestr1 As String = String.Empty
        If Asc(eventArgs.KeyChar) = 13 Then
            If txtoutbillingon.Text.Trim = "" Then
                ' These seven comma-separated names are the same values that
                ' txtoutbillingon_Validating accepts.
                somestr1 = "SaleRate,PurchaseRate,NetRate,TradeRate,MSRRate,InstRate,MRP"
                Sk_SelectionwindowTx(txtoutbillingon, somestr1, "BILLING ON LIST", Text53)
            Else
                KeyF(eventArgs)
            End If
        End If
        somestr1 = Nothing
    End Sub
    Private Sub txtoutbillingon_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtoutbillingon.Leave
        On Error Resume Next
        ' ColorTranslator.FromOle reads the value as an OLE colour, which stores blue in the high
        ' byte and red in the low byte.
        txtoutbillingon.BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
    End Sub
    Private Sub txtoutbillingon_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtoutbillingon.MouseMove
        On Error Resume Next
        Dim somestr As String = String.Empty
        somestr = "Enter Or Double Click Open To List of The Billing On."
        ShowToolTip(txtoutbillingon.Handle.ToInt32(), somestr, "REPLACE OUT", ToolTipStyleEnum.Tip_Balloon, ToolTipTypeEnum.Tip_Info, -1, -1)
        somestr = Nothing
    End Sub
    ''' <summary>
    ''' Both sides are uppercased before comparing, so the match ignores case and surrounding
    ''' spaces: " netrate " trims and uppercases to NETRATE and is accepted. The seven recognised
    ''' names have empty branches, which accept them without changing anything.
    ''' </summary>
    Private Sub txtoutbillingon_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtoutbillingon.Validating
        On Error Resume Next
        Dim somestr As String = String.Empty
        somestr = txtoutbillingon.Text.Trim.ToUpper
        If somestr = "SaleRate".ToUpper Then
        ElseIf somestr = "PurchaseRate".ToUpper Then
        ElseIf somestr = "NetRate".ToUpper Then
        ElseIf somestr = "TradeRate".ToUpper Then
        ElseIf somestr = "MSRRate".ToUpper Then
        ElseIf somestr = "InstRate".ToUpper Then
        ElseIf somestr = "MRP".ToUpper Then
        ElseIf somestr = "" Then
            ' A blank value cancels silently, so the user cannot leave the box empty even though
            ' no message appears.
            eventArgs.Cancel = True
        Else
            ' Any other text shows a message, cancels the move and puts focus back, so the user
            ' stays in the box until the entry matches one of the listed names.
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
            txtoutbillingon.Focus()
        End If
        eventArgs.Cancel = eventArgs.Cancel
        somestr = Nothing
    End Sub
    ''' <summary>
    ''' Both tab pages use the same rule. When the first tab (index 0) is selected, focus goes to
    ''' Text26, and otherwise it goes to Text21.
    ''' </summary>
    Private Sub _SSTab1_TabPage0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _SSTab1_TabPage0.GotFocus
        On Error Resume Next
        If SSTab1.SelectedIndex = 0 Then
            Text26.Focus()
        Else
            Text21.Focus()
        End If
    End Sub
    Private Sub _SSTab1_TabPage1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _SSTab1_TabPage1.GotFocus
        On Error Resume Next
        If SSTab1.SelectedIndex = 0 Then
            Text26.Focus()
        Else
            Text21.Focus()
        End If
    End Sub
    Private Sub _SSTab1_TabPage0_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _SSTab1_TabPage0.Enter
        On Error Resume Next
        If SSTab1.SelectedIndex = 0 Then
            ' Controls.Find with True searches nested containers of the tab control by name. If
            ' nothing is found, indexing element 0 raises an error, which On Error Resume Next
            ' skips, so focus does not move.
            Dim FindControl() As Control = SSTab1.Controls.Find("Text26", True)
            DirectCast(FindControl(0), TextBox).Focus()
        Else
            Text21.Focus()
        End If
    End Sub
    Private Sub MaskEdBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox3.GotFocus
        On Error Resume Next
        ' Selecting the whole mask on focus lets the next keystrokes replace the old value instead
        ' of adding to it. The other MaskEdBox GotFocus handlers follow the same pattern.
        MaskEdBox3.SelectAll()
    End Sub
    Private Sub MaskEdBox4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox4.GotFocus
        On Error Resume Next
        MaskEdBox4.SelectAll()
    End Sub
    Private Sub MaskEdBox5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox5.GotFocus
        On Error Resume Next
        MaskEdBox5.SelectAll()
    End Sub
    Private Sub MaskEdBox9_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox9.GotFocus
        On Error Resume Next
        MaskEdBox9.SelectAll()
    End Sub
    Private Sub MaskEdBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox2.GotFocus
        On Error Resume Next
        MaskEdBox2.SelectAll()
    End Sub
    Private Sub MaskEdBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox1.GotFocus
        On Error Resume Next
        MaskEdBox1.SelectAll()
    End Sub
    Private Sub MaskEdBox6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox6.GotFocus
        On Error Resume Next
        MaskEdBox6.SelectAll()
    End Sub
    Private Sub MaskEdBox7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox7.GotFocus
        On Error Resume Next
        MaskEdBox7.SelectAll()
    End Sub
    Private Sub MaskEdBox8_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox8.GotFocus
        On Error Resume Next
        MaskEdBox8.SelectAll()
    End Sub
    Private Sub MaskEdBox10_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MaskEdBox10.GotFocus
        On Error Resume Next
        MaskEdBox10.SelectAll()
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        ' Command1 is passed as the sender, so Command1_Click behaves as though Command1 itself
        ' had been clicked.
        Command1_Click(Command1, New System.EventArgs())
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        ' Forwards to Command12_Click with Command12 as the sender, the out-side counterpart of
        ' Button1.
        Command12_Click(Command12, New System.EventArgs())
    End Sub
    Private Sub Text46_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Text46.Validating
        On Error Resume Next
        ' Text46 is checked by SK_Strvalidate against taxName and Sno in taxplan, with TextBox2 as
        ' its companion box. A False result keeps focus in Text46.
        If SK_Strvalidate(Text46, TextBox2, "Sno", "taxName", "taxplan", G_Con, "") = False Then e.Cancel = True
        e.Cancel = e.Cancel
    End Sub

    Private Sub Text24_Validating(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Text24.Validating
        On Error Resume Next
        ' Same taxplan check as Text46, paired with TextBox1.
        If SK_Strvalidate(Text24, TextBox1, "Sno", "taxName", "taxplan", G_Con, "") = False Then e.Cancel = True
        e.Cancel = e.Cancel
    End Sub
    Private Sub SK_FrmReplaceInOut_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Resets shared state so the next opening of the form starts clean. The companion controls
        ' form is closed before its reference is dropped, because closing needs the live
        ' reference.
        KCount = 0
        P_S1 = Nothing
        MasCtrlName = Nothing
        If pmsFrmReplceinOutObjectControls IsNot Nothing Then pmsFrmReplceinOutObjectControls.Close()
        pmsFrmReplceinOutObjectControls = Nothing
        pmsFrmOtherInforplin = Nothing
        pmsFrmOtherInforplout = Nothing
        ' Forces a garbage collection right away so the released forms and objects are reclaimed
        ' at close time.
        GC.Collect()
    End Sub
    Private Sub txtPrdDisc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrdDisc.KeyDown
        On Error Resume Next
        ' End hides the Frame15 discount panel and moves on to Command1.
        If e.KeyCode = System.Windows.Forms.Keys.End Then
            Frame15.Visible = False
            Command1.Focus()
        End If
    End Sub
    Private Sub txtPrdDisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrdDisc.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = e.KeyChar.ToString
        End If
    End Sub


    Private Sub txtPrdDisc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrdDisc.GotFocus
        ' Do not unselect the text in the control by selecting the text
        ' in the GotFocus and LostFocus events.
        On Error Resume Next
        ' Selecting all on focus means typing overwrites the discount. The Lime colour marks the
        ' active box until LostFocus sets it back to White.
        txtPrdDisc.SelectAll()

        txtPrdDisc.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub txtPrdDisc_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrdDisc.LostFocus
        On Error Resume Next
        txtPrdDisc.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub AxMSHFlexGrid1_KeyDownEvent(ByVal sender As System.Object, ByVal e As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles AxMSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        ' keyCode 27 is Escape, and shift 0 means no Shift, Ctrl or Alt is held. If both Text53
        ' and Text55 were read-only, both are unlocked and Text55 ends up with focus because it is
        ' handled last. The grid is hidden on every Escape path.
        If e.keyCode = 27 And e.shift = 0 Then
            TempCtrl.Focus()
            If Text53.ReadOnly = True Then
                Text53.ReadOnly = False
                Text53.Focus()
                AxMSHFlexGrid1.Visible = False
            End If
            If Text55.ReadOnly = True Then
                Text55.ReadOnly = False
                Text55.Focus()
                AxMSHFlexGrid1.Visible = False
            End If
            AxMSHFlexGrid1.Visible = False
        End If
    End Sub
    Private Sub txtPrdDisc1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPrdDisc1.KeyDown
        On Error Resume Next
        ' Out-side counterpart of txtPrdDisc_KeyDown. End hides Frame15A and moves on to
        ' Command12.
        If e.KeyCode = System.Windows.Forms.Keys.End Then
            Frame15A.Visible = False
            Command12.Focus()
        End If
    End Sub

    Private Sub txtPrdDisc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPrdDisc1.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) >= 97 And Asc(e.KeyChar) <= 122 Then
            e.KeyChar = e.KeyChar.ToString
        End If
    End Sub

    Private Sub txtPrdDisc1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrdDisc1.GotFocus
        ' Do not unselect the text in the control by selecting the text
        ' in the GotFocus and LostFocus events.
        On Error Resume Next
        ' Same focus highlighting and select-all as txtPrdDisc, for the out-side discount box.
        txtPrdDisc1.SelectAll()
        txtPrdDisc1.BackColor = System.Drawing.Color.Lime

    End Sub
    Private Sub txtPrdDisc1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPrdDisc1.LostFocus
        On Error Resume Next
        txtPrdDisc1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txtmstrDisc_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmstrDisc.Enter
        On Error Resume Next
        ' The box is highlighted on Enter, with TextSelect and SelectAll in GotFocus selecting its
        ' text. Leave sets the colour back to White.
        TextSelect(txtmstrDisc)
        txtmstrDisc.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtmstrDisc_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmstrDisc.GotFocus
        On Error Resume Next
        txtmstrDisc.SelectAll()
    End Sub

    Private Sub txtmstrDisc_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmstrDisc.KeyDown
        On Error Resume Next
        ' The three checks are independent. Shift+PageDown jumps to Text38, Shift+PageUp to
        ' Text26, and plain Up is handed to Keyb.
        If e.KeyCode = System.Windows.Forms.Keys.PageDown And e.Shift = True Then Text38.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.PageUp And e.Shift = True Then Text26.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.Up Then Keyb(e)
    End Sub
    Private Sub txtmstrDisc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmstrDisc.KeyPress
        On Error Resume Next
        ' Enter is passed to KeyF for the next step in the field order.
        If Asc(e.KeyChar) = 13 Then KeyF(e)
        e.KeyChar = Chr(Asc(e.KeyChar))
    End Sub
    Private Sub txtmstrDisc_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmstrDisc.Leave
        On Error Resume Next
        txtmstrDisc.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub MstrTaxCombo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MstrTaxCombo.DoubleClick
        On Error Resume Next
        Dim somestr1 As String = String.Empty
        ' The list offers distinct tax names whose ApplicableFor is 1, sorted by name. Running
        ' SK_Strvalidate right after the selection refreshes TextBox4 for the chosen name.
        somestr1 = "Select Distinct Taxname As Tax From Taxplan Where ApplicableFor = (1) Order by Taxname"
        Sk_Selectionwindow(MstrTaxCombo, somestr1, "TAX PLAN LIST", pms.G_Con, Text43, 0)
        SK_Strvalidate(MstrTaxCombo, TextBox4, "Sno", "taxName", "taxplan", G_Con, "")
        somestr1 = Nothing
    End Sub
    Private Sub MstrTaxCombo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MstrTaxCombo.KeyPress
        On Error Resume Next
        Dim somestr1 As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            ' VB's Or evaluates both operands, so SK_Strvalidate runs even when the box has text.
            ' The list opens whenever the box is filled or validation fails, and KeyF runs only
            ' when the box is blank and validation passes.
            If (MstrTaxCombo.Text.Trim <> "" Or (SK_Strvalidate(MstrTaxCombo, TextBox4, "Sno", "taxName", "taxplan", G_Con, "") = False)) Then
                somestr1 = "Select Distinct Taxname As Tax From Taxplan Where ApplicableFor = (1) Order by Taxname"
                Sk_Selectionwindow(MstrTaxCombo, somestr1, "TAX PLAN LIST", pms.G_Con, Text43, 0)
                SK_Strvalidate(MstrTaxCombo, TextBox4, "Sno", "taxName", "taxplan", G_Con, "")
            Else
                KeyF(e)
            End If
        End If
    End Sub
    Private Sub MstrTaxCombo1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles MstrTaxCombo1.DoubleClick
        On Error Resume Next
        Dim somestr1 As String = String.Empty
        somestr1 = "Select Distinct Taxname As Tax From Taxplan Where ApplicableFor = (1) Order by Taxname"
        ' Out-side counterpart of MstrTaxCombo. It fills MstrTaxCombo1 and validates into
        ' TextBox3, with Text53 passed instead of Text43.
        Sk_Selectionwindow(MstrTaxCombo1, somestr1, "TAX PLAN LIST", pms.G_Con, Text53, 0)
        SK_Strvalidate(MstrTaxCombo1, TextBox3, "Sno", "taxName", "taxplan", G_Con, "")
    End Sub
    Private Sub MstrTaxCombo1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MstrTaxCombo1.KeyPress
        On Error Resume Next
        Dim somestr1 As String = String.Empty
        If Asc(e.KeyChar) = 13 Then
            ' Same both-operand evaluation as MstrTaxCombo_KeyPress, here against TextBox3.
            If (MstrTaxCombo1.Text.Trim <> "" Or (SK_Strvalidate(MstrTaxCombo1, TextBox3, "Sno", "taxName", "taxplan", G_Con, "") = False)) Then
                somestr1 = "Select Distinct Taxname As Tax From Taxplan Where ApplicableFor = (1) Order by Taxname"
                Sk_Selectionwindow(MstrTaxCombo1, somestr1, "TAX PLAN LIST", pms.G_Con, Text53, 0)
                SK_Strvalidate(MstrTaxCombo1, TextBox3, "Sno", "taxName", "taxplan", G_Con, "")
            Else
                KeyF(e)
            End If
        End If
    End Sub
    Private Sub txtmstrDisc1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtmstrDisc1.KeyPress
        On Error Resume Next
        ' Enter goes to KeyF, the same as txtmstrDisc on the in side.
        If Asc(e.KeyChar) = 13 Then KeyF(e)
        e.KeyChar = Chr(Asc(e.KeyChar))

    End Sub
    Private Sub txtmstrDisc1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmstrDisc1.Enter
        On Error Resume Next
        ' Highlights on Enter like txtmstrDisc. Leave sets the colour back to White.
        TextSelect(txtmstrDisc1)
        txtmstrDisc1.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub txtmstrDisc1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmstrDisc1.GotFocus
        On Error Resume Next
        txtmstrDisc1.SelectAll()
    End Sub
    Private Sub txtmstrDisc1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtmstrDisc1.KeyDown
        On Error Resume Next
        ' Every key goes to Keyb first. Unlike txtmstrDisc, PageUp and PageDown need no Shift and
        ' jump to Text53 and Command10.
        Keyb(e)
        If e.KeyCode = System.Windows.Forms.Keys.PageUp Then Text53.Focus()
        If e.KeyCode = System.Windows.Forms.Keys.PageDown Then Command10.Focus()
    End Sub
    Private Sub txtmstrDisc1_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtmstrDisc1.Leave
        On Error Resume Next
        txtmstrDisc1.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub Text6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        ' The multi-unit panel is loaded only when pms.sectorId is 5, and a fresh
        ' pmsClsMultiUnit_UC is created on each focus. The in-side quantity box passes the in-side
        ' strip location, panel, unit label, pack label and dtMUnitrplinoutIn, with mode "Q".
        If pms.sectorId = 5 Then
            Dim pmsClsMultiUnitObj As New pmsClsMultiUnit_UC
            pmsClsMultiUnitObj.dmLoadMultiUnitPanelForRetail(Text6, txtStripBoxLocation, PmsUCMultiUnit1, lblUnitNo.Text, Val(Text70.Text), Text2.Text, dtMUnitrplinoutIn, False, lblpack.Text, Text7.Name, Text4.Name, Text6.Name, "Q", Nothing)
            Text6.BackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub Text54_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text54.GotFocus
        On Error Resume Next
        ' Out-side counterpart of Text6_GotFocus. It uses txtstriploacationout, PmsUCMultiUnit2,
        ' lblUnitNoOut, lblpackout and dtMUnitrplinoutout, with mode "Q".
        If pms.sectorId = 5 Then
            Dim pmsClsMultiUnitObjOUT As New pmsClsMultiUnit_UC
            pmsClsMultiUnitObjOUT.dmLoadMultiUnitPanelForRetail(Text54, txtstriploacationout, PmsUCMultiUnit2, lblUnitNoOut.Text, Val(Text69.Text), Text56.Text, dtMUnitrplinoutout, False, lblpackout.Text, Text49.Name, Text55.Name, Text54.Name, "Q", Nothing)
            Text54.BackColor = System.Drawing.Color.White
        End If
    End Sub
    Private Sub Text7_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text7.GotFocus
        On Error Resume Next
        ' Same sector 5 panel load as Text6, but in mode "F" with Text9, Text6 and Text7 as the
        ' related control names. The unit label is converted with Val here rather than passed as
        ' text.
        If pms.sectorId = 5 Then
            Dim pmsClsMultiUnitObj As New pmsClsMultiUnit_UC
            pmsClsMultiUnitObj.dmLoadMultiUnitPanelForRetail(Text7, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), Val(Text70.Text), Text2.Text, dtMUnitrplinoutIn, False, lblpack.Text, Text9.Name, Text6.Name, Text7.Name, "F", Nothing)
            Text6.BackColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub Text49_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text49.GotFocus
        On Error Resume Next
        ' Out-side counterpart of Text7_GotFocus, in mode "F" with Text51, Text54 and Text49 as
        ' the related control names.
        If pms.sectorId = 5 Then
            Dim pmsClsMultiUnitObjOut As New pmsClsMultiUnit_UC
            pmsClsMultiUnitObjOut.dmLoadMultiUnitPanelForRetail(Text49, txtstriploacationout, PmsUCMultiUnit2, lblUnitNoOut.Text, Val(Text69.Text), Text56.Text, dtMUnitrplinoutout, False, lblpackout.Text, Text51.Name, Text54.Name, Text49.Name, "F", Nothing)
            Text54.BackColor = System.Drawing.Color.White
        End If
    End Sub

End Class
