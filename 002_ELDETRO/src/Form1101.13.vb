' Key and focus handlers for the item-entry text boxes of Form1101. Text19 is filled from product
' and stock schemes, Text21 holds a percentage, and Text23 holds a quantity with pack conversion.
' Each Enter handler selects the text and paints the box green, and each Leave handler paints it
' white; Enter moves on through KeyF and Up moves back through Keyb. Text19_Enter and Text19_Leave
' share a guard through pmsStopRepeatedExecutionDoubleType, and Text19_Leave then refreshes the
' discount flag, item information and totals. The HandLoom sector or useMultiUnit = 1 opens the
' shared multi-unit panel, and asDPackStatus keeps the pack converter from running twice.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop

Partial Friend Class Form1101
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Hidden until Enter is pressed in Text19 while the multidiscount parameter is nonzero;
    ''' Text19_KeyPress then shows it, positions it and focuses txtDiscCommon(4).
    ''' </summary>
    Public WithEvents pnlMultiDisc As System.Windows.Forms.Panel
    Public WithEvents pnlDiscConv As System.Windows.Forms.Panel
    ''' <summary>
    ''' Its numeric value is the unit number passed to dmLoadMultiUnitPanelForRetail, together with
    ''' txtStripBoxLocation, PmsUCMultiUnit1 and txtMUnitShow.
    ''' </summary>
    Public WithEvents lblUnitNo As System.Windows.Forms.Label
    Public WithEvents txtStripBoxLocation As System.Windows.Forms.TextBox
    Public WithEvents PmsUCMultiUnit1 As ELDETRO.pmsUCMultiUnit
    Public WithEvents txtMUnitShow As System.Windows.Forms.TextBox

    Private Sub Text19_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text19.Enter
        ' Errors are swallowed, so a stock query with no matching row leaves SCH at zero; DISCPER
        ' then stays 0 and Text19 is set to "0".
        On Error Resume Next
        Dim MYTRATE As Double
        Dim PACK As Integer
        Dim BATCHNO = String.Empty
        Dim MYNEWRATE As Object
        Dim AA As Integer
        Dim SCH As Double
        Dim DISCPER As Double
        Dim SCH0 As Double
        Dim QTY As Double
        Dim QRY = String.Empty
        Dim RSTMP As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim CompLinaarScheme As Integer
        Dim schLinear = String.Empty

        AA = 0
        Text19.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))


        TextSelect(Text19)
        pmsStopRepeatedExecutionDoubleType(Text19, True, False)
        ' Auto-fill happens only in Accept mode, and only while Text42 is empty and Text21 and
        ' Text19 are both zero, so a value already typed is never overwritten.
        If Command2.Text = "&Accept" Then
            If Text42.Text.Trim.Length = 0 And Val(Text21.Text) = 0 And Val(Text19.Text) = 0 Then
                ' AutoSchemeSaleFrom = -1 turns auto-fill off. The value 2 uses only the product
                ' scheme, and any other value then lets the stock-scheme result below replace it.
                If GetParameterDataTable("AutoSchemeSaleFrom", False, 0) <> -1 Then
                    If MYTRATE <> 1 Then
                        MYTRATE = 0
                        ' With freecalculationinfraction on, the scheme call is told to allow
                        ' fractional results (1); otherwise it gets 0.
                        If GetParameterDataTable("freecalculationinfraction", False, 0) = True Then
                            CompLinaarScheme = 1
                        Else
                            CompLinaarScheme = 0
                        End If

                        MYNEWRATE = Sk_ProductScheme(Val(TextPrd.AccessibleDescription), Val(Text23.Text), CType(Text6.Text, Date), CompLinaarScheme, 0, Cutting(TextParty))

                        ' A product-scheme result of "0" leaves the box unchanged.
                        If MYNEWRATE <> "0" Then
                            Text19.Text = MYNEWRATE
                        End If
                        If GetParameterDataTable("AutoSchemeSaleFrom", False, 0) <> 2 Then
                            schLinear = TextPrd.Text
                            If schLinear = "" Then Exit Sub
                            PACK = Val(TextPrd.AccessibleDescription)
                            BATCHNO = Text13.Text
                            RSTMP = Nothing
                            ' Single quotes in the batch number are doubled so the batch literal
                            ' stays one SQL string; the stock row is matched by product number and
                            ' batch.
                            QRY = "select stock.scheme as SS from stock where pno1=" & PACK.ToString.Trim & " and batchno='" & BATCHNO.Trim.Replace("'", "''") & "'"
                            RSTMP = pms.Db.OpenRecordset(QRY, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
                            SCH = FindLastScheme(RSTMP.Fields("ss").Value, 1)
                            SCH0 = FindLastScheme(RSTMP.Fields("ss").Value, 2)
                            QTY = Val(Text23.Text)
                            ' The free amount is the quantity scaled by the ratio of the two parts
                            ' of the last stock scheme. For example, SCH0 = 1, SCH = 10 and QTY =
                            ' 25 give 2.5. With fractions allowed that shows as "2.5"; otherwise
                            ' Int truncates it to 2.
                            If SCH0 > 0 And SCH > 0 Then
                                DISCPER = (Val(SCH0) / Val(SCH)) * QTY
                            End If
                            If GetParameterDataTable("freecalculationinfraction", False, 0) = True Then
                                If Int(Val(DISCPER)) <> DISCPER Then
                                    Text19.Text = Format(DISCPER, "########0.0#")
                                Else
                                    Text19.Text = DISCPER
                                End If
                            Else
                                Text19.Text = Int(Val(DISCPER))
                            End If
                        End If
                    End If
                End If
            End If
        End If
        MYTRATE = 0
        DISCPER = 0
        QTY = 0
        SCH0 = 0
        SCH = 0
        BATCHNO = Nothing
        PACK = 0
        schLinear = Nothing
        MYNEWRATE = Nothing
        AA = 0
        MYTRATE = 0
        QRY = Nothing
        RSTMP = Nothing
        CompLinaarScheme = 0
    End Sub

    ''' <summary>
    ''' Shift+D opens the pack lookup for Text19. PageDown without Ctrl validates and then runs
    ''' Command1_Click, and PageUp without Ctrl returns to the product box. Every key is also passed
    ''' to asCreateBatchTOUT.
    ''' </summary>
    Private Sub Text19_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyDown
        On Error Resume Next
        Dim MYSELSTOCK As Object
        Dim PACK As Object
        If eventArgs.Shift And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            PACK = Val(TextPrd.AccessibleDescription)
            MYSELSTOCK = SKP_ReturnCpack(PACK, Text19, Nothing, Nothing, Nothing, "SALE")
        End If
        asCreateBatchTOUT(eventArgs.Shift, eventArgs.KeyCode, False)

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And (eventArgs.Control = 0) Then
            ' Text19_Validating is called directly here; its Cancel result is not checked, so
            ' Command1_Click runs either way.
            Text19_Validating(Text9, New System.ComponentModel.CancelEventArgs(False))
            Command1_Click(Command1, New System.EventArgs())
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Prior And (eventArgs.Control = 0) Then
            TextPrd.Focus()
        End If

        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
        MYSELSTOCK = Nothing
    End Sub

    ''' <summary>
    ''' Enter either opens the multi-discount panel or moves focus on. The D and d characters are
    ''' dropped so the Shift+D and Ctrl+D shortcuts type nothing. Digits can open the multi-unit
    ''' panel.
    ''' </summary>
    Private Sub Text19_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        Dim LL As Boolean
        LL = False
        If Asc(eventArgs.KeyChar) = 13 Then LL = True
        ' KeyValidateSpecialChar may replace the character, so the Enter check below reads the
        ' rewritten KeyChar.
        eventArgs.KeyChar = ChrW(KeyValidateSpecialChar(Asc(eventArgs.KeyChar)))

        If Asc(eventArgs.KeyChar) = 13 Then
            ' The panel route is taken only when Text45 is not a tab stop; otherwise Enter just
            ' moves on.
            If Text45.TabStop = False Then
                If GetParameterDataTable("multidiscount", False, 0) <> 0 Then
                    ' When saleStopOnDiscount is 0, the four discount boxes lose their tab stop
                    ' first. They are then re-enabled below before focus moves into the panel.
                    If saleStopOnDiscount = 0 Then
                        If txtDiscCommon(4).TabStop Then
                            txtDiscCommon(4).TabStop = False
                            txtDiscCommon(5).TabStop = False
                            txtDiscCommon(6).TabStop = False
                            txtDiscCommon(7).TabStop = False
                        End If
                    End If

                    pnlMultiDisc.Visible = True
                    pnlDiscConv.Visible = True

                    ' A ShowToutSalesPerson value of 2 puts the panel at y = 51, and -1 or 1 put
                    ' it at y = 101. Any other value keeps its current location.
                    If GetParameterDataTable("ShowToutSalesPerson", False, 0) = 2 Then
                        pnlMultiDisc.Location = New Point(567, 51)
                    Else
                        If GetParameterDataTable("ShowToutSalesPerson", False, 0) = -1 Or GetParameterDataTable("showtoutsalesperson", False, 0) = 1 Then
                            pnlMultiDisc.Location = New Point(567, 101)
                        End If
                    End If

                    txtDiscCommon(4).TabStop = True
                    txtDiscCommon(5).TabStop = True
                    txtDiscCommon(6).TabStop = True
                    txtDiscCommon(7).TabStop = True
                    pnlMultiDisc.BringToFront()
                    txtDiscCommon(4).Focus()
                Else
                    KeyF(eventArgs)
                End If
            Else
                KeyF(eventArgs)
            End If
        End If

        ' Characters 68 and 100 are "D" and "d".
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then eventArgs.KeyChar = vbNullChar
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

        If IsNumeric(eventArgs.KeyChar) Then
            If pms.sectorId = enumSectorCodes.HandLoom Or useMultiUnit = 1 Then
                Dim pm As New pmsClsMultiUnit_UC
                Dim validationVal As String = String.Empty
                Dim lastToBox As String = String.Empty
                If Text45.TabStop = True Then
                    lastToBox = Text45.Name
                Else
                    If Text32.TabStop = True Then
                        lastToBox = Text32.Name
                    Else
                        lastToBox = Text1.Name
                    End If
                End If

                ' Mode "F" loads the multi-unit panel for this box. A return value of "Y" marks
                ' the key handled, so the digit is not inserted into Text19.
                validationVal = pm.dmLoadMultiUnitPanelForRetail(Text19, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), TextPrd.AccessibleDescription, Text13.Text, dtMUnitTout, False, Text51.Text, Text45.Name, Text23.Name, Text19.Name, "F", txtMUnitShow)

                If validationVal = "Y" Then eventArgs.Handled = True
                Text23.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
            End If
        End If
        LL = 0
    End Sub

    ''' <summary>
    ''' Ctrl+D acts only when the sum of Text19 and Text23 has a fractional part, and it adjusts
    ''' Text23 from the fractional part of Text19.
    ''' </summary>
    Private Sub Text19_KeyUp(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text19.KeyUp
        On Error Resume Next
        Dim DB As Integer
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            If Val(Text19.Text) + Val(Text23.Text) - Int(Val(Text19.Text) + Val(Text23.Text)) <> 0 Then
                ' DB is an Integer, so the fractional part is rounded on assignment; 0.3 becomes 0
                ' and 0.7 becomes 1.
                DB = Val(Text19.Text) - Int(Val(Text19.Text))

                If DB > 0 Then
                    Text23.Text = Val(Text23.Text) + 1 - DB
                End If
            End If
        End If
        DB = 0
    End Sub

    Private Sub Text19_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text19.Leave
        On Error Resume Next
        Dim BB As Boolean
        Text19.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        ' This call is paired with the one in Text19_Enter; when it returns True the recalculation
        ' below is skipped.
        If pmsStopRepeatedExecutionDoubleType(Text19, False, True) Then Exit Sub
        ' The general discount is checked first in mode 1 with the value of Text9; only if that
        ' fails is mode 2 tried with the Text23 quantity. Either success sets the label to YES.
        BB = asGeneralQtyAmountDiscountTOUT_180713(Me, Val(Text9.Text), 1)
        If Not BB Then
            BB = asGeneralQtyAmountDiscountTOUT_180713(Me, Val(Text23.Text), 2)
        End If

        If BB Then
            lblGeneralDiscount.Text = "YES"
        Else
            lblGeneralDiscount.Text = "NO"
        End If
        ' Item information is reloaded before the totals are recalculated, so the totals use the
        ' refreshed item.
        asLoadItemInformtion(Me)
        TransferOutCalTotal(Me)
        Text19.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        BB = False
    End Sub

    ''' <summary>
    ''' An empty box passes, a non-empty box that is not a number is rejected, and a negative number
    ''' is rejected. It is Public and is also called from Text19_KeyDown.
    ''' </summary>
    Public Sub Text19_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        If IsNumeric(Text19.Text) = False Then
            If Text19.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            If Val(Text19.Text) < 0 Then eventArgs.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Text2 and Text20 follow the plain pattern: highlight on enter, Up goes back, Enter goes
    ''' forward, and the colour is reset on leave.
    ''' </summary>
    Private Sub Text2_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        TextSelect(Text2)
        Text2.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))

    End Sub

    Private Sub Text2_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub

    Private Sub Text2_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text2_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        Text2.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
    End Sub

    Private Sub Text20_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        TextSelect(Text20)
        Text20.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))

    End Sub

    Private Sub Text20_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub

    Private Sub Text20_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))

    End Sub

    Private Sub Text20_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
    End Sub

    Private Sub Text21_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        TextSelect(Text21)
        Text21.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))
    End Sub

    Private Sub Text21_KeyDown(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        ' Keys.Next is the PageDown key. Shift+PageDown jumps to the product box, and Shift+PageUp
        ' jumps to the party box.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next And eventArgs.Shift Then
            TextPrd.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.PageUp And eventArgs.Shift Then
            TextParty.Focus()
        End If
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Up Then
            Keyb(eventArgs)
        End If
    End Sub


    Private Sub Text21_KeyPress(eventSender As System.Object, eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 13 Then KeyF(eventArgs)
        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub

    Private Sub Text21_Leave(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        Text21.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
    End Sub

    ''' <summary>
    ''' The value must be empty or a number from -100 to 100. Accepted numbers are rewritten with
    ''' two decimals, so "7.5" becomes "7.50".
    ''' </summary>
    Private Sub Text21_Validating(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        If IsNumeric(Text21.Text) = False Then
            If Text21.Text.Trim.Length > 0 Then eventArgs.Cancel = True
        Else
            If Val(Text21.Text) > 100 Then
                eventArgs.Cancel = True
            Else
                If Val(Text21.Text) < -100 Then
                    eventArgs.Cancel = True
                Else
                    Text21.Text = Format(CDbl(Val(Text21.Text)), "########0.00")
                End If
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
    End Sub

    Private Sub Text23_Enter(eventSender As System.Object, eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Dim MyOthDRow As DataRow()
        Dim strPackCal = String.Empty

        Dim DPackQty = String.Empty
        TextSelect(Text23)
        Text23.BackColor = System.Drawing.Color.FromArgb(CType(0, Byte), CType(255, Byte), CType(0, Byte))

        If (pms.Mytable328.Fields("toutautoshowqtyf2").Value = True) Then
        End If

        strPackCal = String.Empty
        ' The pack converter runs only for a zero quantity, and only while asDPackStatus is 0.
        ' Setting it to 1 below keeps later entries from repeating the conversion while it stays
        ' 1.
        If Val(Text23.Text) = 0 And asDPackStatus = 0 Then 'asDPackStatus->Multiple call of this packvisberls event
            ' The converter is switched on when the TOUTDPACKCONVERTER parameter row has
            ' fieldvalue1 = 1; no row leaves it off.
            MyOthDRow = GetParameter2DataTable("fieldname1='TOUTDPACKCONVERTER'", False, 0, False)
            If MyOthDRow.Length > 0 Then
                If MyOthDRow(0).Item("fieldvalue1") = 1 Then
                    strPackCal = ""
                    DPackQty = ""
                    ' The lookup result becomes the text of Text51, and strPackCal is kept in
                    ' Text51.Tag. A non-empty result moves focus on through KeyF.
                    DPackQty = SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Text8, strPackCal, "SALE")
                    Text51.Text = DPackQty
                    Text51.Tag = strPackCal
                    asDPackStatus = 1
                    If DPackQty <> "" Then KeyF(CType(eventArgs, Object)) 'to quit of the function
                End If
            End If
        End If

        If pms.sectorId = enumSectorCodes.HandLoom Or useMultiUnit = 1 Then
            Dim pm As New pmsClsMultiUnit_UC
            Dim lastToBox As String = String.Empty
            ' The last box of the multi-unit panel is the first of Text19, Text45 or Text32 that
            ' is a tab stop, falling back to Text1.
            If Text19.TabStop = True Then
                lastToBox = Text19.Name
            Else
                If Text45.TabStop = True Then
                    lastToBox = Text45.Name
                Else
                    If Text32.TabStop = True Then
                        lastToBox = Text32.Name
                    Else
                        lastToBox = Text1.Name
                    End If
                End If
            End If
            ' Mode "Q" loads the panel for the quantity box and passes Text8 as a target. Text23
            ' is then set back to white because the panel takes over the input.
            pm.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), TextPrd.AccessibleDescription, Text13.Text, dtMUnitTout, False, Text51.Text, lastToBox, Text8.Name, Text23.Name, "Q", txtMUnitShow)
            Text23.BackColor = System.Drawing.Color.FromArgb(CType(255, Byte), CType(255, Byte), CType(255, Byte))
        End If
        DPackQty = Nothing
        strPackCal = Nothing
    End Sub

End Class
