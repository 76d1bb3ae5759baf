' Handles keyboard, focus and lookup events for the stock-opening form's entry boxes and grid, and
' saves the product-modification mode. Numeric boxes pass key presses through Keyb, KeyF and
' KeyValidate. The godown, rack and supplier boxes open Sk_Selectionwindow on double-click, or on
' Enter while empty, using pms.G_Con; godown and supplier picks are then checked against their
' tables. When asProjectType is "PMSR" and Check2 is unchecked, edits to Text8 or Text9 recompute
' Text16 through Sk_GetProdStockOpNetRate. Each handler starts with On Error Resume Next, so a
' failing step is skipped and the lines after it still run.
Imports DateFormatDll.Module1
Partial Class Sk_FrmProdStockOpening
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passed to SK_Strvalidate together with TxtSupplier and the party table's pcode and pname
    ''' columns whenever a supplier is picked or confirmed.
    ''' </summary>
    Public WithEvents TxtSuplierNo As System.Windows.Forms.TextBox
    Public WithEvents TxtInvNo As System.Windows.Forms.TextBox
    Public WithEvents TxtSupplier As System.Windows.Forms.TextBox
    Public WithEvents TxtRack As System.Windows.Forms.TextBox
    Public WithEvents TxtPack2 As System.Windows.Forms.TextBox
    Public WithEvents TxtPack1 As System.Windows.Forms.TextBox
    Public WithEvents TxtMaskInvdate As System.Windows.Forms.MaskedTextBox
    ''' <summary>
    ''' Its visibility decides where focus goes after a godown is chosen: TxtPack1 when shown,
    ''' otherwise Command1.
    ''' </summary>
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents TxtGodown As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Recomputes the net rate when Text8 loses focus, using the same twelve-argument call as the
    ''' Text9 handlers.
    ''' </summary>
    Private Sub Text8_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text8.Leave
        On Error Resume Next
        If asProjectType = "PMSR" Then
            ' The second argument is always the literal "0". Text16 is overwritten on every call,
            ' so a value typed into Text16 is lost whenever Text8 or Text9 changes in this mode.
            If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then Text16.Text = Sk_GetProdStockOpNetRate(Text7.Text, ("0"), Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
        End If
    End Sub

    ''' <summary>
    ''' Runs on every keystroke, so Text16 follows Text9 as it is typed, not only when focus leaves
    ''' the box.
    ''' </summary>
    Private Sub Text9_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.TextChanged
        On Error Resume Next
        If asProjectType = "PMSR" Then
            If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then Text16.Text = Sk_GetProdStockOpNetRate(Text7.Text, ("0"), Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
        End If
    End Sub

    Private Sub Text9_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Enter
        On Error Resume Next
        Text9.SelectAll()
    End Sub

    Private Sub Text9_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text9.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub Text9_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text9.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        ' The character written back is whatever code KeyValidate returns, so that helper decides
        ' which keys reach the box.
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    Private Sub Text9_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text9.Leave
        On Error Resume Next
        If asProjectType = "PMSR" Then
            ' The rate is computed from the unformatted text before the two-decimal reformat
            ' below.
            If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then Text16.Text = Sk_GetProdStockOpNetRate(Text7.Text, ("0"), Text9.Text, Text10.Text, Text3.Text, Text4.Text, Text8.Text, Text11.Text, Text5.Text, Text19.Text, Text23.Text, Text24.Text)
        End If
        ' Rewrites the value with two decimals, e.g. "12.5" becomes "12.50" and non-numeric text
        ' becomes "0.00" through Val. If the text changes, TextChanged fires again and Text16 is
        ' computed once more.
        Text9.Text = Format(Val(Text9.Text), "########0.00")
    End Sub

    ''' <summary>
    ''' Highlights the grid's current cell before moving the selection, so the colour lands on the
    ''' previous cell. Focus then moves to row 1, column 0.
    ''' </summary>
    Private Sub TxtForfocus_GotFocus()
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        MSHFlexGrid1.Col = 0
        MSHFlexGrid1.Row = 1
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub TxtGodown_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtGodown.DoubleClick
        On Error Resume Next
        Dim rsname As String = String.Empty
        Dim cntrlname As System.Windows.Forms.Control
        ' The control passed to Sk_Selectionwindow depends on the Frame1 check, so godown
        ' selection leads into the pack boxes only while Frame1 is shown.
        If Frame1.Visible = True Then
            cntrlname = TxtPack1
        Else
            cntrlname = Command1
        End If
        rsname = "Select GodownName From Godown Order By Godownname"
        Call Sk_Selectionwindow(TxtGodown, rsname, "GODOWN LIST", pms.G_Con, cntrlname, 0)
        ' Runs after the selection window, so the name just picked or typed is checked against the
        ' Godown table.
        Call SK_SNamevalidate(TxtGodown, "Godownname", "Godown", pms.G_Con)
        rsname = Nothing
    End Sub

    Private Sub TxtGodown_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtGodown.Enter
        On Error Resume Next
        TxtGodown.SelectAll()
    End Sub

    Private Sub TxtGodown_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtGodown.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtGodown_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtGodown.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Dim rsName As String = String.Empty
        Dim cntrlname As System.Windows.Forms.Control
        If Frame1.Visible = True Then
            cntrlname = TxtPack1
        Else
            cntrlname = Command1
        End If
        ' Enter (13) on an empty box opens the godown list. Enter on a filled box goes to KeyF
        ' instead, and other keys only reach the lines below.
        If KeyAscii = 13 Then
            If TxtGodown.Text.Length = 0 Then
                rsName = "Select GodownName From Godown Order By Godownname"
                Call Sk_Selectionwindow(TxtGodown, rsName, "GODOWN LIST", pms.G_Con, cntrlname, 0)
                Call SK_SNamevalidate(TxtGodown, "Godownname", "Godown", pms.G_Con)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        ' The typed character is written back unchanged, so godown letters are not uppercased,
        ' unlike the rack box.
        eventArgs.KeyChar = Chr(KeyAscii)
        KeyAscii = 0
        rsName = Nothing
    End Sub

    Private Sub TxtGodown_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles TxtGodown.Validating
        On Error Resume Next
        Dim Cancel As Boolean
        ' A True result from GodownValidTrue means the name was rejected. Setting eventArgs.Cancel
        ' then keeps focus in TxtGodown until a valid name is entered.
        Cancel = pms.GodownValidTrue(TxtGodown)
        If Cancel = True Then
            MsgBox("Invalid Godown Name")
            eventArgs.Cancel = True
        End If
        Cancel = False
    End Sub

    ''' <summary>
    ''' Entering this box sends focus straight to the grid's first data row, so it never keeps focus
    ''' itself.
    ''' </summary>
    Private Sub TxtgroupNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtgroupNo.Enter
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        MSHFlexGrid1.Col = 0
        MSHFlexGrid1.Row = 1
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub TxtInstRate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtInstRate.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtInstRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtInstRate.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    ''' <summary>
    ''' The invoice number and date boxes skip KeyValidate, so any character typed there is kept.
    ''' </summary>
    Private Sub txtInvNo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtInvNo.Enter
        On Error Resume Next
        TxtInvNo.SelectAll()
    End Sub

    Private Sub txtInvNo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtInvNo.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub txtInvNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtInvNo.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtMaskInvdate_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtMaskInvdate.Enter
        On Error Resume Next
        TxtMaskInvdate.SelectAll()
    End Sub

    Private Sub TxtMaskInvdate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtMaskInvdate.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtMaskInvdate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtMaskInvdate.KeyPress
        On Error Resume Next
        Call KeyF(eventArgs)
    End Sub

    Private Sub TxtPack1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPack1.Enter
        On Error Resume Next
        TxtPack1.SelectAll()
    End Sub

    Private Sub TxtPack1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPack1.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtPack1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPack1.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    Private Sub TxtPack2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtPack2.Enter
        On Error Resume Next
        TxtPack2.SelectAll()
    End Sub

    Private Sub TxtPack2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtPack2.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtPack2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtPack2.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    Private Sub TxtRack_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRack.DoubleClick
        On Error Resume Next
        Dim rsName As String = String.Empty
        rsName = "Select Distinct Rack As B From product Order By Rack"
        ' Rack names come from the distinct Rack values already on product rows. After a pick,
        ' focus goes to TxtSupplier, and the chosen rack is not validated afterwards.
        Call Sk_Selectionwindow(TxtRack, rsName, "RACK LIST LIST", pms.G_Con, TxtSupplier, 0)
        rsName = Nothing
    End Sub

    Private Sub TxtRack_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtRack.Enter
        On Error Resume Next
        TxtRack.SelectAll()
    End Sub

    Private Sub TxtRack_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtRack.KeyDown
        On Error Resume Next
        ' The Up arrow sends Shift+Tab, moving to the previous control. Keyb is not called for
        ' this box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then System.Windows.Forms.SendKeys.Send("+{Tab}")
    End Sub

    Private Sub TxtRack_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtRack.KeyPress
        On Error Resume Next
        Dim rsname As String = String.Empty
        ' Lowercase a–z (codes 97–122) are uppercased in place, e.g. "r" (114) becomes "R".
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then eventArgs.KeyChar = ChrW(Asc(UCase(Chr(Asc(eventArgs.KeyChar)))))
        If Asc(eventArgs.KeyChar) = 13 Then
            ' Enter on a blank rack box opens the rack list. Enter with text present goes to KeyF
            ' instead.
            If TxtRack.Text.Trim = "" Then

                rsname = "Select Distinct Rack As B From product Order By Rack"
                Call Sk_Selectionwindow(TxtRack, rsname, "RACK LIST LIST", pms.G_Con, TxtSupplier, 0)
            Else
                Call KeyF(eventArgs)
            End If
        End If
        rsname = Nothing
    End Sub

    Private Sub TxtSupplier_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSupplier.DoubleClick
        On Error Resume Next
        Dim rsName As String = String.Empty
        ' The list only shows party rows with accounttype=2 and Supplier=true, sorted by Pname.
        rsName = "Select Pname From Party where accounttype=2 and Supplier=true Order By Pname"
        Call Sk_Selectionwindow(TxtSupplier, rsName, "SUPPLIER LIST", pms.G_Con, TxtInvNo, 0)
        ' Checks the chosen name against party.pname, with TxtSuplierNo passed as the paired code
        ' box.
        Call SK_Strvalidate(TxtSupplier, TxtSuplierNo, "pcode", "pname", "party", pms.G_Con, "")
        rsName = Nothing
    End Sub

    Private Sub TxtSupplier_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TxtSupplier.Enter
        On Error Resume Next
        TxtSupplier.SelectAll()
    End Sub

    Private Sub TxtSupplier_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtSupplier.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtSupplier_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtSupplier.KeyPress
        On Error Resume Next
        Dim rsName As String = String.Empty
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii >= 97 And KeyAscii <= 122 Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If KeyAscii = 13 Then
            ' VB's Or does not short-circuit, so SK_Strvalidate runs even when the box is blank.
            ' The list opens when the box is blank or validation returns False. Otherwise Enter
            ' passes on to KeyF.
            If TxtSupplier.Text.Trim = "" Or SK_Strvalidate(TxtSupplier, TxtSuplierNo, "pcode", "pname", "party", pms.G_Con, "") = False Then
                rsName = ""
                rsName = "Select Pname From Party where accounttype=2 and Supplier=true Order By Pname"
                Call Sk_Selectionwindow(TxtSupplier, rsName, "SUPPLIER LIST", pms.G_Con, TxtInvNo, 0)
                Call SK_Strvalidate(TxtSupplier, TxtSuplierNo, "pcode", "pname", "party", pms.G_Con, "")
            Else
                Call KeyF(eventArgs)
            End If
        End If
    End Sub

    Private Sub TxtTradeRate_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles TxtTradeRate.KeyDown
        On Error Resume Next
        Call Keyb(eventArgs)
    End Sub

    Private Sub TxtTradeRate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles TxtTradeRate.KeyPress
        On Error Resume Next
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        Call KeyF(eventArgs)
        KeyAscii = KeyValidate(KeyAscii)
        eventArgs.KeyChar = Chr(KeyAscii)
    End Sub

    ''' <summary>
    ''' Accepts an empty box or a single G or S in either case and returns True, rewriting the
    ''' letter in uppercase. For example " g " trims to "g", the box becomes "G" and the result is
    ''' True. Any other text returns False and leaves the box unchanged.
    ''' </summary>
    Public Function JK_GSValidate(ByRef P_Nbox As TextBox) As Boolean
        On Error Resume Next
        Dim P_rsName As String = String.Empty
        JK_GSValidate = False
        If Not P_Nbox.Text.Trim = "" Then
            P_rsName = P_Nbox.Text.Trim
            If P_rsName = "G" Or P_rsName = "g" Then

                P_Nbox.Text = "G"
                JK_GSValidate = True
            End If
            If P_rsName = "S" Or P_rsName = "s" Then

                P_Nbox.Text = "S"
                JK_GSValidate = True
            End If
        Else
            ' An empty or blank box counts as valid, so callers treat a missing value as
            ' acceptable.
            JK_GSValidate = True
        End If
    End Function

    Private Sub Sk_FrmProdStockOpening_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' Forces a garbage collection while the form closes.
        GC.Collect()
    End Sub


    Private Sub MSHFlexGrid1_ClickEvent(sender As Object, e As EventArgs) Handles MSHFlexGrid1.ClickEvent
        On Error Resume Next

        ' Grid clicks are only acted on while product-modification mode is selected.
        If RdbProductModification.Checked Then
            ' Column 36 is a toggle shown as a picture. The 0/1 flag behind it is stored in column
            ' 32 of the same row.
            If MSHFlexGrid1.Col = 36 Then
                Dim rowIndex As Integer, colIndex As Integer
                rowIndex = MSHFlexGrid1.Row
                colIndex = MSHFlexGrid1.Col
                ' Val treats a blank cell as 0, so the first click on an unset row sets it to 1
                ' and shows Image2. Another click sets it back to 0 and shows PictureBox1.
                If Val(MSHFlexGrid1.get_TextMatrix(rowIndex, 32).ToString) = 0 Then
                    MSHFlexGrid1.set_TextMatrix(rowIndex, 32, 1)
                    MSHFlexGrid1.CellPicture = Image2.Image
                Else
                    MSHFlexGrid1.set_TextMatrix(rowIndex, 32, 0)
                    MSHFlexGrid1.CellPicture = PictureBox1.Image
                End If
                ' Called after the flag and picture are updated, so RK_ModifyProductNo sees the
                ' new value.
                RK_ModifyProductNo(Me)
            End If

            ' Column 35 loads the product image for the clicked row. rKimageUpdate is reset first
            ' and ChkProductImage is checked before the read.
            If MSHFlexGrid1.Col = 35 Then
                rKimageUpdate = False
                ChkProductImage.Checked = True
                ' Row 0 is the header row, so it is never highlighted.
                If MSHFlexGrid1.Row > 0 Then MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)

                With MSHFlexGrid1
                    Dim currow As Integer = .Row
                    ' Column 13 holds the product number. Val turns it into a number, and a blank
                    ' cell gives 0.
                    TxtPno1.Text = Val(.get_TextMatrix(currow, 13))
                    ' The box was checked just above, so the image read runs unless something else
                    ' cleared it in between.
                    If ChkProductImage.CheckState = Windows.Forms.CheckState.Checked Then

                        rKReadProductImageFromStockEntry(Me)

                    End If
                    currow = 0
                End With
            End If

        End If
    End Sub

    ''' <summary>
    ''' Runs when the radio is checked and when it is unchecked, so the saved flag always matches
    ''' the radio's state.
    ''' </summary>
    Private Sub RdbProductModification_CheckedChanged(sender As Object, e As EventArgs) Handles RdbProductModification.CheckedChanged
        On Error Resume Next
        Dim dt As DataTable
        Dim rowCount As Integer
        Dim sSql As String
        Dim isSql As String
        Dim oleConn As OleDb.OleDbConnection
        Dim oleCmd As OleDb.OleDbCommand


        If RdbProductModification.Checked Then
            PBar1.Visible = True
            ' The progress bar is shown only while Rk_PrepareProductModificationForm fills the
            ' form, and hidden again afterwards.
            Call Rk_PrepareProductModificationForm(Me, "")
            RdbAllowModification.Text = "Allow Modification On Enter"
            PBar1.Visible = False
            ' Chr(13) separates the four help lines shown for grid shortcuts in this mode.
            LblMessageBox.Text = "Press F2 On Grid Cell To Filter Records According To Value." & Chr(13) &
                                 "Press Alt+F2 On Grid Cell To Show All Products." & Chr(13) &
                                 "Press F3 On Grid Cell To Replace All Displaying Rows For a particular Column From The Current Cell Value." & Chr(13) &
                                     "Press Alt+K On Particulars Column To Open Product Master To Create New Product."
        End If
        dt = New DataTable
        sSql = String.Empty
        isSql = String.Empty
        ' This connection is only used for the insert or update. The existence check below goes
        ' through pmsFillDataTable with the same connection string.
        oleConn = New OleDb.OleDbConnection(pms.ADOStrcnn)
        oleCmd = New OleDb.OleDbCommand
        oleConn.Open()
        If RdbProductModification.Checked Then
            ' Ucase makes the key match regardless of stored case. No row leads to an insert, and
            ' an existing row leads to an update, so the key ends up holding 1.
            sSql = "Select * From internalpara Where Ucase(fieldName1) ='PRODUCTMODIFICATION'"
            dt = KbModCommonForAll.pmsFillDataTable(sSql, pms.ADOStrcnn)
            rowCount = dt.Rows.Count
            If rowCount = 0 Then
                isSql = "Insert Into internalpara(fieldName1,FieldValue1) Values('PRODUCTMODIFICATION',1)"
            Else
                isSql = "Update internalpara set FieldValue1=1 where  Ucase(fieldName1)='PRODUCTMODIFICATION'"
            End If
            oleCmd = New OleDb.OleDbCommand(isSql, oleConn)
            oleCmd.ExecuteNonQuery()
        Else
            ' Same insert-or-update as above, but the value written is 0 when the radio is not
            ' checked.
            sSql = "Select * From internalpara Where ucase(fieldName1) ='PRODUCTMODIFICATION'"
            dt = KbModCommonForAll.pmsFillDataTable(sSql, pms.ADOStrcnn)
            rowCount = dt.Rows.Count
            If rowCount = 0 Then
                isSql = "Insert Into internalpara(FieldName1,FieldValue1) Values('PRODUCTMODIFICATION',0)"
            Else
                isSql = "Update internalpara set FieldValue1=0 where Ucase(fieldName1)='PRODUCTMODIFICATION'"
            End If
            oleCmd = New OleDb.OleDbCommand(isSql, oleConn)
            oleCmd.ExecuteNonQuery()
        End If
    End Sub
End Class
