' Handles keyboard, focus and validation events for the text boxes of a product entry form. Text2
' has a product search panel, duplicate checking and code generation. Text20 to Text28 are numeric
' rate, quantity and expiry fields, and the rate fields are checked against the MRP entered in
' Text23. Most boxes follow the same cycle: Enter turns the box lime and selects its text, KeyDown
' and KeyPress go through DateFormatDll.Module1.Keyb and KeyF, Validating cancels on bad input,
' and Leave turns the box white and shows warnings. Every handler starts with On Error Resume
' Next, so a failing statement is skipped and the handler carries on with the next one.
Imports System.ComponentModel
Imports PmsConversionNet4v2.pmsMdlConversionClass
Imports PmsGuidSourceNet4v2
Partial Friend Class Form4
    Inherits System.Windows.Forms.Form
#Region "Text BoxES EVENTS CODING"
    ''' <summary>
    ''' Selects the text only when the search panel is hidden, so that text already typed for a
    ''' search is not highlighted and replaced by the next keystroke.
    ''' </summary>
    Private Sub Text2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        On Error Resume Next
        With Text2
            .BackColor = System.Drawing.Color.Lime
            If pnlProductSearch.Visible = False Then .SelectAll()
        End With
    End Sub

    ''' <summary>
    ''' Navigation keys: Up goes back to Text7, Enter moves on to txtCode, Down enters the search
    ''' result grid, and Shift+Space runs a product search on the current text.
    ''' </summary>
    Private Sub Text2_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text2.KeyDown
        On Error Resume Next
        Dim KeyCode As Short = eventArgs.KeyCode
        With Text2
            If eventArgs.KeyCode = Keys.Up Then
                Text7.Focus()
            End If

            If eventArgs.KeyCode = Keys.Enter Then
                txtCode.Focus()
            End If

            ' Moves into the grid only when it holds rows, so Down on an empty result leaves focus
            ' in Text2.
            If (eventArgs.KeyCode = Keys.Down And dgvProductSearch.Rows.Count > 0) Then
                dgvProductSearch.Focus()
            End If


            ' The panel's visibility is set from productSearch's Boolean result, so a search that
            ' returns False hides the panel. Handled and SuppressKeyPress stop the space from
            ' being typed into Text2.
            If eventArgs.KeyCode = Keys.Space And eventArgs.Shift = True Then
                pnlProductSearch.Visible = productSearch(Text2.Text, True)
                eventArgs.Handled = True
                eventArgs.SuppressKeyPress = True
            End If
        End With
    End Sub
    Private Sub Text2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text2.KeyPress
        On Error Resume Next
        ' Lowercase letters a to z (codes 97 to 122) are turned into capitals, so typing 'b' (98)
        ' enters 'B'.
        If Not Asc(eventArgs.KeyChar) < 97 And Not Asc(eventArgs.KeyChar) > 122 Then eventArgs.KeyChar = eventArgs.KeyChar.ToString().ToUpper()
        ' The double quote, apostrophe, comma and backtick characters are replaced with Chr(0), so
        ' they are never entered into the name.
        If Asc(eventArgs.KeyChar) = 34 Or Asc(eventArgs.KeyChar) = 39 Or Asc(eventArgs.KeyChar) = 44 Or Asc(eventArgs.KeyChar) = 96 Then eventArgs.KeyChar = Chr(0)
        ' The character code 13 equals the value of Keys.Enter, which is why a KeyChar can be
        ' compared with a Keys member here.
        If Asc(eventArgs.KeyChar) = System.Windows.Forms.Keys.Enter Then
            txtCode.Focus()
        ElseIf Asc(eventArgs.KeyChar) = Keys.Escape Then
            If (pnlProductSearch.Visible = True) Then
                pnlProductSearch.Visible = False
                Exit Sub
            Else
                If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then
                    Text12.Focus()
                Else
                    If Text2.Text.Trim.Length > 0 Then
                        Command1.Focus()
                    Else
                        Command2.Focus()
                    End If
                End If
            End If
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
    End Sub
    ''' <summary>
    ''' Generates txtCode from the numeric value of Text7, but only when txtCode is empty, so a code
    ''' the user typed is never overwritten.
    ''' </summary>
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        On Error Resume Next
        With Text2
            Text2.BackColor = System.Drawing.Color.White
            If txtCode.Text = "" Then
                Dim iDValue As Long = 0
                iDValue = Val(Text7.Text)

                Dim iPartCode As String = String.Empty
                Dim valueField As String = String.Empty
                Dim productPnoStyle As Integer = 0
                ' ProductPnoStyle is read from Fieldvalue1 of the first matching parameter row.
                ' With no such row it stays 0, and neither style branch runs, so txtCode stays
                ' empty.
                Dim dRows() = pmsMdlBackGroundWorker.pms_tbl_Parameter2Table.Select("FieldName1='ProductPnoStyle'")
                If (dRows.Length > 0) Then productPnoStyle = dRows(0).Item("Fieldvalue1")

                If (productPnoStyle = 2) Then
                    ' Style 2 pads the number to eight digits, for example 123 becomes "00000123".
                    txtCode.Text = Format(iDValue, "00000000")
                ElseIf (productPnoStyle = 3) Then
                    ' Style 3 reads a prefix from the FiledValue2 column of the same parameter
                    ' row.
                    dRows = pmsMdlBackGroundWorker.pms_tbl_Parameter2Table.Select("FieldName1='ProductPnoStyle'")
                    If (dRows.Length > 0) Then iPartCode = dRows(0).Item("FiledValue2")
                    ' Zeros fill the gap so that prefix plus number make eight characters, for
                    ' example prefix "AB" and 123 give "AB" + "000" + "123" = "AB000123". If
                    ' prefix and digits exceed eight characters, the zero count is negative and
                    ' New String raises an error. That line is then skipped, and txtCode is set to
                    ' an empty string.
                    valueField = iPartCode & New String("0"c, 8 - iPartCode.Length - iDValue.ToString.Trim.Length) & iDValue.ToString.Trim
                    txtCode.Text = valueField
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Rejects a name that already belongs to a different product by seeking Mytable8 on its
    ''' product3 index with the trimmed text of Text2.
    ''' </summary>
    Private Sub Text2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text2.Validating
        On Error Resume Next
        Dim NewPrice As String = String.Empty
        Dim sTe As String = String.Empty
        With Text2
            pms.Mytable8.Index = "product3"
            sTe = Text2.Text.Trim
            pms.Mytable8.Seek("=", sTe)
            If pms.Mytable8.NoMatch = False Then
                Dim sid As Integer = Val(Text7.Text)
                Dim strTst As String = String.Empty
                ' A null pno1 is read as an empty string. The stored pno1 is then compared with
                ' the product number in Text7, so a match on the product's own record (pno1 "12"
                ' with Text7 12) is allowed, and any other record cancels validation.
                strTst = IIf(IsDBNull(pms.Mytable8.Fields("pno1").Value), "", pms.Mytable8.Fields("pno1").Value)

                If Not (strTst = sid) Then
                    MsgBox("Duplicate Not Allowed")
                    eventArgs.Cancel = True
                Else
                    eventArgs.Cancel = False
                End If
                strTst = Nothing
            End If
            ' Puts Mytable8 back on the product1 index whether or not a match was found, so later
            ' seeks on the table do not keep using product3.
            pms.Mytable8.Index = "product1"
            NewPrice = Nothing
        End With
        sTe = Nothing
    End Sub
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        On Error Resume Next
        With Text20
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    ''' <summary>
    ''' Keyb handles the key first. Space (32) then replaces the purchase rate with the result of
    ''' Sk_RateWithoutTax_250310, computed from the typed rate, Combo5 and the MRP.
    ''' </summary>
    Private Sub Text20_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text20.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        Dim SalesTax As Double
        With Text20
            If eventArgs.KeyCode = 32 Then
                SalesTax = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(Text20.Text, Combo5.Text, Text23.Text)
                ' Formatted with two decimals, so a computed 12.5 is shown as "12.50".
                Text20.Text = Format(Val(SalesTax), "#######0.00")
            End If
        End With
        SalesTax = 0
    End Sub
    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        With Text20
            .BackColor = System.Drawing.Color.White

            If pms.Menu4 = 501 Then
                If TextPPlan.Text.Trim <> "" Then
                End If
            End If
            ' Only a warning: focus still leaves the box. An MRP of 0 or blank turns the check
            ' off.
            If Val(Text20.Text) > Val(Text23.Text) And Not (Val(Text23.Text) = 0) Then
                MsgBox("Purchase Rate Should Not Be Greater Than MRP")
            End If
        End With
    End Sub
    ''' <summary>
    ''' Blank text passes validation. Non-numeric text or a negative value keeps focus in the box,
    ''' and an accepted value is reformatted through DecimalUpto24.
    ''' </summary>
    Private Sub Text20_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text20.Validating
        On Error Resume Next
        With Text20
            If Not IsNumeric(.Text) Then
                If Text20.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                .Text = pms.DecimalUpto24(Text20)
            End If
        End With
    End Sub
    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        With Text21
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    ''' <summary>
    ''' Same as the purchase rate handler, but the tax computation uses Combo7 with the sale rate.
    ''' </summary>
    Private Sub Text21_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text21.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        Dim SalesTax As Double
        With Text21
            If eventArgs.KeyCode = 32 Then
                SalesTax = SK_ModExtraReport_2.Sk_RateWithoutTax_250310(Text21.Text, Combo7.Text, Text23.Text)
                Text21.Text = Format(Val(SalesTax), "#######0.00")
            End If
        End With
        SalesTax = 0
    End Sub
    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        On Error Resume Next
        With Text21
            .BackColor = System.Drawing.Color.White

            If pms.Menu4 = 501 Then
                If TextPPlan.Text.Trim <> "" Then
                End If
            End If
            ' When the trade rate Text28 is blank or zero it takes the sale rate. For example, a
            ' sale rate of 45 copies 45 into an empty trade rate box.
            If Val(Text28.Text) = 0 Then
                Text28.Text = pms.DecimalUpto24(Text21)
            End If
            ' The inst. rate Text26 is filled from the sale rate in the same way, only when it is
            ' blank or zero.
            If Val(Text26.Text) = 0 Then
                Text26.Text = pms.DecimalUpto24(Text21)
            End If
            If Val(Text21.Text) > Val(Text23.Text) And Not (Val(Text23.Text) = 0) Then MsgBox("Sale Rate Should Not Be Greater Than MRP")
        End With
    End Sub
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        With Text21
            If Not IsNumeric(.Text) Then
                If Text21.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                .Text = pms.DecimalUpto24(Text21)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Unlike the other rate boxes, Enter does not select the text here.
    ''' </summary>
    Private Sub Text22_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Enter
        On Error Resume Next
        Text22.BackColor = System.Drawing.Color.Lime
    End Sub
    Private Sub Text22_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text22.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text22_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text22.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text22_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text22.Leave
        On Error Resume Next
        With Text22
            Text22.BackColor = System.Drawing.Color.White
            If pms.Menu4 = 501 Then
                If TextPPlan.Text.Trim <> "" Then
                End If
            End If
        End With
    End Sub
    Private Sub Text22_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text22.MouseMove
        On Error Resume Next
    End Sub
    ''' <summary>
    ''' Net rate validation cancels only on non-numeric or negative input. The MRP and sale rate
    ''' checks show messages but still let focus leave.
    ''' </summary>
    Private Sub Text22_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text22.Validating
        On Error Resume Next
        With Text22
            If Not IsNumeric(.Text) Then
                If Text22.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                If Val(Text22.Text) > Val(Text23.Text) And Not (Val(Text23.Text) = 0) Then
                    MsgBox("Net Rate Should Not Be Greater Than MRP")
                End If
                ' Warns when the sale rate in Text21 is below the net rate, for example a sale
                ' rate of 40 against a net rate of 42.
                If Val(Text21.Text) < Val(Text22.Text) Then
                    MsgBox("Please Check !!! Sale Rate is Less than Net Rate")
                End If
            End If
        End With
    End Sub
    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        With Text23
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        If eventArgs.Control = True And eventArgs.KeyCode = 68 Or eventArgs.KeyCode = 122 Then
        End If
    End Sub
    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        On Error Resume Next
        With Text23
            .BackColor = System.Drawing.Color.White

            If pms.Menu4 = 501 Then
                If TextPPlan.Text.Trim <> "" Then
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' The MRP box keeps the same blank, non-numeric and negative rules as the rate boxes.
    ''' </summary>
    Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        With Text23
            If Not IsNumeric(Text23.Text) Then
                If Text23.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(Text23.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                ' Uses a fixed two-decimal format instead of DecimalUpto24, so "99.5" becomes
                ' "99.50".
                Text23.Text = Format(Val(Text23.Text), "########0.00")
            End If
        End With
    End Sub
    Private Sub Text24_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Enter
        On Error Resume Next
        With Text24
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    ''' <summary>
    ''' A plain D key (68) without Control calls SKP_ReturnCpack_Prod with the form, the product
    ''' number from Text7 and this box. The returned value is discarded.
    ''' </summary>
    Private Sub Text24_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text24.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
        Dim CpackResult As Object
        If eventArgs.Control = False And eventArgs.KeyCode = 68 Then
            CpackResult = PmsUtl.SKP_ReturnCpack_Prod(Me, Val(Text7.Text), Text24)
        End If
        CpackResult = Nothing
    End Sub
    Private Sub Text24_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text24.KeyPress
        On Error Resume Next
        ' Enter is turned into a Tab keystroke, so focus moves to the next control in tab order.
        If Asc(eventArgs.KeyChar) = 13 Then

            SendKeys.Send("{tab}")

        End If
        ' D and d (68 and 100) are dropped here, so the D key that triggers the KeyDown lookup is
        ' not typed into the quantity.
        If Asc(eventArgs.KeyChar) = 68 Or Asc(eventArgs.KeyChar) = 100 Then
            eventArgs.KeyChar = Chr(0)
        End If

        eventArgs.KeyChar = Chr(Asc(eventArgs.KeyChar))
        ' A digit key opens the multi-unit panel, but only when sectorId is 5 or useMultiUnit is
        ' 1.
        If IsNumeric(eventArgs.KeyChar) Then
            If pms.sectorId = 5 Or useMultiUnit = 1 Then
                ' Builds the quantity formula from the numeric values of Text5 and Text6, for
                ' example 10 and 2 give "10X2".
                Dim sQuantityFormula As String = Val(Text5.Text) & "X" & Val(Text6.Text)
                Dim clsMuRt As New pmsClsMultiUnit_UC
                With clsMuRt
                    ' A new pmsClsMultiUnit_UC is created on every digit keystroke. It is passed
                    ' this form's controls, the product and unit details, dtMUnitPUR and the names
                    ' of the MRP, Text15 and quantity boxes.
                    .dmLoadMultiUnitPanelForRetail(Text15, txtStripBoxLocation, PmsUCMultiUnit1, txtUnitNo.Text, Text7.Text, Text12.Text.Trim, dtMUnitPUR, False, sQuantityFormula, Text23.Name, Text15.Name, Text24.Name, "F", txtCompany)
                End With
            End If
        End If
    End Sub

    Private Sub Text24_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text24.Leave
        On Error Resume Next
        With Text24
            .BackColor = System.Drawing.Color.White
        End With
    End Sub
    ''' <summary>
    ''' Quantity validation rejects non-numeric and negative input but does not reformat the value.
    ''' </summary>
    Private Sub Text24_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text24.Validating
        On Error Resume Next
        With Text24
            If Not IsNumeric(Text24.Text) Then
                If Text24.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(Text24.Text) < 0 Then
                eventArgs.Cancel = True
            End If
        End With
    End Sub
    Private Sub Text25_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Enter
        On Error Resume Next
        With Text25
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    Private Sub Text25_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text25.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text25_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text25.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text25_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text25.Leave
        On Error Resume Next
        With Text25
            .BackColor = System.Drawing.Color.White
        End With
    End Sub
    ''' <summary>
    ''' Same blank, non-numeric and negative rules as the rate boxes, with DecimalUpto24 formatting
    ''' on success.
    ''' </summary>
    Private Sub Text25_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text25.Validating
        On Error Resume Next
        With Text25
            If Not IsNumeric(.Text) Then
                If Text25.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                .Text = pms.DecimalUpto24(Text25)
            End If
        End With
    End Sub
    Private Sub Text26_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Enter
        On Error Resume Next
        With Text26
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    Private Sub Text26_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text26.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text26_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text26.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    Private Sub Text26_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text26.Leave
        On Error Resume Next
        With Text26
            .BackColor = System.Drawing.Color.White

            If pms.Menu4 = 501 Then
                If TextPPlan.Text.Trim <> "" Then
                End If
            End If
            If Val(Text26.Text) > Val(Text23.Text) And Not (Val(Text23.Text) = 0) Then MsgBox("Inst. Rate Should Not Be Greater Than MRP")
        End With
    End Sub
    Private Sub Text26_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text26.Validating
        On Error Resume Next
        With Text26
            If Not IsNumeric(.Text) Then
                If Text26.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                .Text = pms.DecimalUpto24(Text26)
            End If
        End With
    End Sub
    Private Sub Text27_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Enter
        On Error Resume Next
        With Text27
            .SelectAll()
            .BackColor = System.Drawing.Color.Lime
        End With
    End Sub
    Private Sub Text27_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text27.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text27_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text27.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub
    ''' <summary>
    ''' Clears the selection on leaving, so the expiry text is not left highlighted.
    ''' </summary>
    Private Sub Text27_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text27.Leave
        On Error Resume Next
        With Text27
            .BackColor = System.Drawing.Color.White
            Text27.SelectionLength = 0
        End With
    End Sub
    ''' <summary>
    ''' Validates the expiry date. Unless UseDateInDMY is set, "01/" is put in front of the typed
    ''' month and year, so the text can be parsed as a full date.
    ''' </summary>
    Private Sub Text27_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text27.Validating
        On Error Resume Next
        Dim xIsMaskDateBlank As Boolean
        Dim tmpDate As String = String.Empty
        With Text27
            tmpDate = If(pms.UseDateInDMY, "", "01/") & Text27.Text
            If Not IsDate(tmpDate) Then
                ' An unparseable entry is still accepted when IsMaskDateBlankExp reports the mask
                ' as blank. Otherwise validation is cancelled and focus returns to the box.
                xIsMaskDateBlank = DateFormatDll.Module1.IsMaskDateBlankExp(Text27, pms.UseDateInDMY)
                If xIsMaskDateBlank = False Then
                    eventArgs.Cancel = True
                    Text27.Focus()
                End If
            Else
                ' Sk_ValidMSKDateMMYY adjusts Text27 before it is compared with today.
                PmsUtl.Sk_ValidMSKDateMMYY(Text27)
                ' A date equal to today counts as expired, because only a date strictly after
                ' today passes. Expired goods cancel validation.
                If Not (CDate(Text27.Text) > Today) Then
                    MsgBox("!!! Warning !!!!" & vbCr & " Expired Goods ")
                    eventArgs.Cancel = True
                    Text27.Focus()
                ElseIf CDate(Text27.Text) < DateTime.FromOADate(Today.ToOADate + 90) Then
                    MsgBox("!!! Warning !!!!" & vbCr & " Near Expiry Batch")
                End If
            End If
        End With
        xIsMaskDateBlank = False
    End Sub
    Private Sub Text28_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Enter
        On Error Resume Next
        With Text28
            .BackColor = System.Drawing.Color.Lime
            .SelectAll()
        End With
    End Sub
    Private Sub Text28_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text28.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
    Private Sub Text28_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text28.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)

    End Sub
    Private Sub Text28_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text28.Leave
        On Error Resume Next
        With Text28
            .BackColor = System.Drawing.Color.White

            If pms.Menu4 = 501 Then
                If TextPPlan.Text.Trim <> "" Then
                End If
            End If
            If Val(Text28.Text) > Val(Text23.Text) And Not (Val(Text23.Text) = 0) Then MsgBox("Trade Rate Should Not Be Greater Than MRP")
        End With
    End Sub
    Private Sub Text28_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text28.Validating
        On Error Resume Next
        With Text28
            If Not IsNumeric(.Text) Then
                If Text28.Text.Trim.Length > 0 Then
                    eventArgs.Cancel = True
                End If
            ElseIf Val(.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                .Text = pms.DecimalUpto24(Text28)
            End If
        End With
    End Sub
    ''' <summary>
    ''' An empty date box is filled with today's date in dd/MM/yyyy format on entry, then the whole
    ''' text is selected so typing replaces it.
    ''' </summary>
    Private Sub Text29_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text29.Enter
        On Error Resume Next
        If Text29.Text.Trim.Length = 0 Then Text29.Text = Format(Today, "dd/MM/yyyy")
        Text29.SelectAll()
    End Sub
    Private Sub Text29_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text29.KeyDown
        On Error Resume Next
        DateFormatDll.Module1.Keyb(eventArgs)
    End Sub
#End Region
End Class
