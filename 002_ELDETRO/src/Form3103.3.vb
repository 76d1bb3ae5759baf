' Event handlers for one data-entry form: a product pick from a flex grid, the input boxes, and
' reloading the entry when its number changes. Pressing Enter on a grid row copies the product
' key, batch, expiry, MRP and one chosen rate from that row into the form's boxes. The grid is
' then emptied and hidden, and focus moves on. Each text box turns lime while it has focus and
' white when it loses it. Most boxes pass key presses through the shared KeyF and KeyValidate
' routines, and their Validating handlers refuse non-blank, non-numeric text. Changing Text5
' releases and saves the serial held by this form instance, clears the form and reads the entry
' back.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class Form3103
	Inherits System.Windows.Forms.Form
	
    '********************************************************************************************************
    '* This Function is used locate the item in the flex grid                                               *
    '* Purpose :- This function displays the requested item on enter of flexgrid since there can be         *
    '*            same item with different batches, prices, expiry dates etc.                               *
    '********************************************************************************************************
    Private Sub MSHFlexGrid2_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid2.KeyPressEvent
        ' On Error Resume Next makes a failing statement, such as CDate on a cell that is not a
        ' date, get skipped. Later boxes are still filled instead of the whole pick being
        ' abandoned.
        On Error Resume Next
        Dim Sk_responce As String = String.Empty
        Dim Txt2QE As String = String.Empty
        Dim col As Integer, row As Integer, brow As Integer, bcol As Integer

        ' Only Enter (ASCII 13) picks the row; any other key goes straight to the resets at the
        ' end of the handler.
        If eventArgs.keyAscii = 13 Then
            bcol = MSHFlexGrid2.Col
            brow = MSHFlexGrid2.Row
            ' Despite its name, row holds the numeric value of the current cell's text, not a row
            ' index. A blank or non-numeric cell gives Val = 0 and leaves the handler with nothing
            ' filled.
            row = Val(MSHFlexGrid2.Text)

            If row <= 0 Then Exit Sub
            ' Column 0 of the chosen row is the product key. A cell "125" gives col = 125, which
            ' is used as the seek key and stored on TextPrd.
            col = Val(MSHFlexGrid2.TextMatrix(brow, 0))
            If Val(col) > 0 Then
                ' Positions Mytable8 on the record whose index value equals the product key; the
                ' outcome of the seek is not checked here.
                pms.Mytable8.Seek("=", Val(col))
                'Note \\\ for textmatrix row goes from 1 to n instead of 0 to n-1 space goes from 0 to n-1
                Txt2QE = MSHFlexGrid2.TextMatrix(brow, 1)
                Sk_responce = Txt2QE & "   " & col.ToString
                TextPrd.Text = Txt2QE
                ' The product key is kept in TextPrd.AccessibleDescription, and the Text19 and
                ' Text23 handlers later read it from there when loading the multi-unit panel.
                TextPrd.AccessibleDescription = col

                ' With expiry dates in use, the grid carries a date in column 3, so every later
                ' column is one to the right of the Else branch. For example, PurchaseRate is
                ' column 6 here and 5 there, and MRP is 9 here and 8 there.
                If KbModCommonForAll.GetParameterDataTable("useexpdate", False, 0) = True Then
                    ' The expiry is shown as dd/MM/yyyy when UseDateInDMY is set, otherwise as
                    ' MM/yyyy.
                    Text21.Text = Format(CDate(MSHFlexGrid2.TextMatrix(brow, 3)), If(UseDateInDMY, "dd/MM/yyyy", "MM/yyyy"))
                    Text13.Text = MSHFlexGrid2.TextMatrix(brow, 4)
                    ' Text43 receives the MRP column as a plain number; Val turns a blank cell
                    ' into 0.
                    Text43.Text = CStr(Val(MSHFlexGrid2.TextMatrix(brow, 9).ToString))


                    ' Combo3's text chooses which rate column fills Text8; a text matching none of
                    ' these names leaves Text8 as it was.
                    If Combo3.Text = "PurchaseRate" Then 'purchase rate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 6))
                    ElseIf Combo3.Text = "NetRate" Then  'NetRate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 13))
                    ElseIf Combo3.Text = "TradeRate" Then 'Traderate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 7))
                    ElseIf Combo3.Text = "SaleRate" Then 'Salerate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 8))
                    ElseIf Combo3.Text = "MSRRate" Then 'MSR
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 11))
                    ElseIf Combo3.Text = "InstRate" Then 'INSTRATE
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 10))
                    ElseIf Combo3.Text = "MRP" Then 'MRP
                        ' MRP is formatted to two decimals with Format, while the other rates go
                        ' through DecimalUpto24Num.
                        Text8.Text = Format(Val(MSHFlexGrid2.TextMatrix(brow, 9)), "########0.00") 'MRP
                    End If
                Else
                    ' Without expiry dates, column 3 holds the batch and column 8 the MRP.
                    Text13.Text = MSHFlexGrid2.TextMatrix(brow, 3)
                    Text43.Text = Val(MSHFlexGrid2.TextMatrix(brow, 8)).ToString
                    If Combo3.Text = "PurchaseRate" Then 'purchase rate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 5))
                    ElseIf Combo3.Text = "NetRate" Then 'NetRate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 12))
                    ElseIf Combo3.Text = "TradeRate" Then 'Traderate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 6))
                    ElseIf Combo3.Text = "SaleRate" Then 'Salerate
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 7))
                    ElseIf Combo3.Text = "MSRRate" Then 'MSR
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 10))
                    ElseIf Combo3.Text = "InstRate" Then 'INSTRATE
                        Text8.Text = DecimalUpto24Num(MSHFlexGrid2.TextMatrix(brow, 9))
                    ElseIf Combo3.Text = "MRP" Then 'MRP
                        Text8.Text = Format(Val(MSHFlexGrid2.TextMatrix(brow, 8)), "########0.00") 'MRP
                    End If
                End If

                ' Clearing the structure and then setting Rows and Cols to 0 empties the grid, so
                ' the next search starts from a blank grid.
                MSHFlexGrid2.ClearStructure()
            Else

            End If

            ' The grid is emptied even when no product key was found in column 0.
            MSHFlexGrid2.Rows = 0
            MSHFlexGrid2.Cols = 0

            ' After a successful pick, focus moves on to Text23. Without a key it returns to
            ' TextPrd so the user can search again; the grid is hidden in both cases.
            If Val(col) > 0 Then
                Text23.Focus()
                MSHFlexGrid2.Visible = False
            Else
                TextPrd.Focus()
                MSHFlexGrid2.Visible = False
            End If
        End If


        Sk_responce = Nothing
        Txt2QE = Nothing
        col = Nothing
        row = Nothing

        brow = Nothing
        bcol = Nothing
    End Sub

    '**********************************************************************
    '* This Function is used to disp[lay the cursor at initial position *
    '* Purpose :- This Function selects the text in TextBox Grn ref     *
    '*             so that we can type a new value by simply typing     *
    '*            anything in the existing text will be erased by default *

    '*Written on 27-Sep-2002                                              *
    '**********************************************************************
    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        On Error Resume Next
        Text1.SelectAll()

    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        On Error Resume Next
        ' Each key press goes through the shared KeyF routine, as in the form's other boxes.
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    '*******************************************************************************
    '* This Function is used to calculate the total of all charges                 *
    '* Purpose :- this function takes data from freight,packing,insurance and      *
    '*            expenses fields, if the data is in negative then add all the     *
    '*            values available in all the four fields.                         *
    '*            like freight are 200 and packing is -200 that implies that       *
    '*            the packing amount should be discounted from the freight amount *
    '*            and eventually the value will be 0 since packing is negative    *
    '*Creted on 27-sep-2002                                                          *
    '********************************************************************************
    Private Sub Text12_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.TextChanged
        On Error Resume Next
        ' Totals are recalculated on every change of Text12, so they follow each keystroke rather
        ' than waiting for the box to lose focus.
        SurplusCalTotal(Me)
    End Sub

    Private Sub Text12_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Enter
        On Error Resume Next
        Text12.SelectAll()

        ' When Text9 already holds a positive value, focus jumps straight to Command1 and Text12
        ' is skipped.
        If Val(Text9.Text) > 0 Then
            Command1.Focus()
        End If
        ' Lime marks the box that has focus; the matching Leave handler sets it back to white.
        ' Every box in this form follows that pairing.
        Text12.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text12_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text12.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        ' KeyF runs first. The code returned by KeyValidate for the remaining character then
        ' replaces the typed key, so what reaches the box is KeyValidate's choice.
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text12_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text12.Leave
        Text12.BackColor = System.Drawing.Color.White
    End Sub


    Private Sub Text12_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text12.Validating
        On Error Resume Next
        ' Blank text is allowed and numeric text passes. For example, "" and "-200" are accepted,
        ' while "12a" sets Cancel and keeps focus in the box.
        If IsNumeric(Text12.Text) = False Then
            If Text12.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text13_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Enter
        On Error Resume Next
        Text13.SelectAll()
        Text13.BackColor = System.Drawing.Color.Lime
    End Sub

    '*****************************************************************
    '* This Function is used to automatically convert the small    *
    '* letters to capital letters                                  *
    '*****************************************************************
    Private Sub Text13_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text13.KeyPress
        On Error Resume Next
        ' Codes 97 to 122 are a to z, so lower-case letters are turned to capitals before KeyF
        ' sees the key.
        If Asc(eventArgs.KeyChar) >= 97 And Asc(eventArgs.KeyChar) <= 122 Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text13_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text13.Leave
        Text13.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Enter
        On Error Resume Next
        Text14.SelectAll()
        Text14.BackColor = System.Drawing.Color.Lime
    End Sub

    '******************************************************************
    '* This Function is used to take only digits from 0 to 9 in insurance *
    '******************************************************************
    Private Sub Text14_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text14.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text14_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text14.Leave
        Text14.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text14_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text14.Validating
        On Error Resume Next
        If IsNumeric(Text14.Text) = False Then
            If Text14.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub


    Private Sub Text19_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Enter
        On Error Resume Next
        Text19.SelectAll()
        Text19.BackColor = System.Drawing.Color.Lime
    End Sub

    '********************************************************************
    '* This Function is used to take only numeric values in HSN *
    '********************************************************************
    Private Sub Text19_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text19.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))

        ' The multi-unit panel is only offered when sectorId is 5 or useMultiUnit is 1.
        If sectorId = 5 Or useMultiUnit = 1 Then
            ' IsNumeric on the single typed character is true only for a digit, so letters and
            ' punctuation never open the panel.
            If IsNumeric(eventArgs.KeyChar) = True Then

                Dim ClsTemp As pmsClsMultiUnit_UC = New pmsClsMultiUnit_UC
                Dim Sk_ResponceMulti As String = String.Empty

                ' Loads the panel in mode "F", passing the product key from TextPrd, the batch in
                ' Text13 and the names of the neighbouring boxes. A reply of "Y" marks the key
                ' handled, so the digit is not also typed into Text19.
                Sk_ResponceMulti = ClsTemp.dmLoadMultiUnitPanelForRetail(Text19, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), TextPrd.AccessibleDescription, Text13.Text, dtMUnitSurplus, False, Text51.Text, Text8.Name, Text23.Name, Text19.Name, "F", Text78)
                If Sk_ResponceMulti = "Y" Then eventArgs.Handled = True
            End If
        End If

    End Sub

    Private Sub Text19_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text19.Leave
        Text19.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text19_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text19.Validating
        On Error Resume Next
        If IsNumeric(Text19.Text) = False Then
            If Text19.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    '*********************************************************
    '* This Function is used to select all the text in Batch    *
    '*********************************************************
    Private Sub Text20_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Click
        On Error Resume Next
        Text20.SelectAll()
    End Sub

    '**************************************************************
    '* This Function is used to select all the text in Batch    *
    '**************************************************************
    Private Sub Text20_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Enter
        Text20.SelectAll()
        Text20.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text20_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text20.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text20_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text20.Leave
        On Error Resume Next
        Text20.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text21_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Enter
        On Error Resume Next
        Text21.SelectAll()
        Text21.BackColor = System.Drawing.Color.Lime

    End Sub

    Private Sub Text21_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text21.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
    End Sub

    Private Sub Text21_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text21.Leave
        Text21.BackColor = System.Drawing.Color.White
    End Sub
    '**************************************************************
    '* This Function is used to check the exp date validations  *
    '**************************************************************
    Private Sub Text21_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text21.Validating
        On Error Resume Next
        Dim BValid As Boolean
        If IsDate(Text21.Text) = False Then
            ' For text that is not a date, IsMaskDateBlankExp decides whether it is still
            ' acceptable. A False result cancels validation and puts focus back on Text21.
            BValid = DateFormatDll.Module1.IsMaskDateBlankExp(Text21, UseDateInDMY)
            If BValid = False Then
                eventArgs.Cancel = True
                Text21.Focus()
            End If
        Else
            ' A text that parses as a date is passed to Sk_ValidMSKDateMMYY, which receives the
            ' box itself.
            PmsUtl.Sk_ValidMSKDateMMYY(Text21)
        End If
        BValid = Nothing
    End Sub

    Private Sub Text23_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Enter
        On Error Resume Next
        Text23.SelectAll()
        Dim Sk_TempRet As Boolean = False

        ' Text19 is cleared each time Text23 gains focus, so it is refilled for the current entry.
        Text19.Text = ""
        Text23.BackColor = System.Drawing.Color.Lime


        If sectorId = 5 Or useMultiUnit = 1 Then
            Dim ClsTemp As pmsClsMultiUnit_UC = New pmsClsMultiUnit_UC
            ' On entry the panel is loaded in mode "Q" with Text19 and Text43 as neighbours. The
            ' lime highlight is reset to white at once in this mode.
            ClsTemp.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), TextPrd.AccessibleDescription, Text13.Text, dtMUnitSurplus, False, Text51.Text, Text19.Name, Text43.Name, Text23.Name, "Q", Text78)
            Text23.BackColor = System.Drawing.Color.White
        End If
        Sk_TempRet = Nothing

    End Sub

    Private Sub Text23_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text23.KeyDown
        On Error Resume Next
        Dim Retmenu As String = String.Empty
        ' An unshifted D key calls SKP_ReturnCpack with the product key and the current Text51
        ' text, and writes its result back into Text51.
        If eventArgs.Shift = False Then
            If eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
                Retmenu = PmsUtl.SKP_ReturnCpack(Val(TextPrd.AccessibleDescription), Text23, Text51.Text, Nothing, Nothing, "SALE")
                Text51.Text = Retmenu
            End If
        End If
        ' Page Down (Keys.Next) runs the Command1 click handler directly, as if the button had
        ' been pressed.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Next Then Command1_Click(eventSender, System.EventArgs.Empty)
        DateFormatDll.Module1.Keyb(eventArgs)

        ' The M key loads the multi-unit panel whatever sectorId or useMultiUnit hold, unlike the
        ' Enter handler, which checks both.
        If eventArgs.KeyCode = System.Windows.Forms.Keys.M Then

            Dim ClsTemp As pmsClsMultiUnit_UC = New pmsClsMultiUnit_UC
            ClsTemp.dmLoadMultiUnitPanelForRetail(Text23, txtStripBoxLocation, PmsUCMultiUnit1, Val(lblUnitNo.Text), TextPrd.AccessibleDescription, Text13.Text, dtMUnitSurplus, False, Text51.Text, Text19.Name, Text43.Name, Text23.Name, "Q", Text78)

        End If

        Retmenu = Nothing
    End Sub

    Private Sub Text23_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text23.KeyPress
        On Error Resume Next
        Dim I As Integer
        If Asc(eventArgs.KeyChar) = Keys.D Or Asc(eventArgs.KeyChar) = Keys.D + 32 Then
            I = 0
        End If
        ' As in the other numeric boxes, KeyF runs before KeyValidate replaces the character.
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    Private Sub Text23_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text23.Leave
        Text23.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text23_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text23.Validating
        On Error Resume Next
        If IsNumeric(Text23.Text) = False Then
            If Text23.Text.Trim.Length > 0 Then
                eventArgs.Cancel = True
            End If
        End If
    End Sub

    Private Sub Text37_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Enter
        On Error Resume Next
        Text37.SelectAll()
        Text37.BackColor = System.Drawing.Color.Lime

        ' In multiline mode, MaxLength 0 removes the length limit and KCount is reset so the Enter
        ' count starts fresh. Otherwise the text is limited to 80 characters and the caret is
        ' placed after the existing text.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.MaxLength = 0
            KCount = 0
            Text37.SelectionStart = 0
        Else
            Text37.MaxLength = 80
            Text37.SelectionStart = Len(Text37.Text)
        End If
    End Sub

    Private Sub Text37_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text37.KeyDown

        On Error Resume Next
        ' Multiline mode handles none of the lookup keys; only Keyb runs, at the end.
        If RkCheckRemarksMultiline() = 1 Then

        Else

            ' The test is true for F2 with or without modifiers, for Insert and for Ctrl+D.
            ' Shift+F2 therefore also reaches GetNMaster before the narration lookup below.
            If (eventArgs.KeyCode = Keys.F2 And eventArgs.Shift = False) Or eventArgs.KeyCode = Keys.F2 Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Control) Or (eventArgs.KeyCode = Keys.F2 And eventArgs.Alt) Or eventArgs.KeyCode = Keys.Insert Or (eventArgs.KeyCode = Keys.D And eventArgs.Control) Then
                GetNMaster(eventArgs.KeyCode, eventArgs, Me, Text37)

            End If

            If eventArgs.KeyCode = Keys.F2 And eventArgs.Shift Then

                ' Shift+F2 passes the "surplus" and "remarks" names, Text37 and the length of the
                ' selected text to SK_GetNarration_PMS.
                SK_GetNarration_PMS("surplus", "remarks", Text37, Len(Text37.SelectedText), 0)
            End If

        End If

        ' Keyb runs for every key in both modes.
        DateFormatDll.Module1.Keyb(eventArgs)

    End Sub


    '*****************************************************************
    '* These Functions are used for remarks *
    '*****************************************************************
    Private Sub Text37_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text37.KeyPress

        On Error Resume Next
        ' Lower-case letters are capitalised before the multiline check, so remarks are upper case
        ' in both modes.
        If Asc(eventArgs.KeyChar) >= Asc("a") And Asc(eventArgs.KeyChar) <= Asc("z") Then
            eventArgs.KeyChar = eventArgs.KeyChar.ToString.ToUpper
        End If

        Dim ii As Integer
        Dim jj As Integer

        ' In multiline mode, KCount counts Enter presses in a row and any other key resets it to
        ' 0. The third Enter moves focus to Combo3; for example, Enter, Enter, X, Enter leaves
        ' KCount at 1.
        If Sk_Mod_Req_Globalfunction.RkCheckRemarksMultiline = 1 Then
            If Asc(eventArgs.KeyChar) <= 12 Or Asc(eventArgs.KeyChar) >= 14 Then
                KCount = 0
            ElseIf Asc(eventArgs.KeyChar) = 13 Then
                KCount = KCount + 1
                If KCount = 3 Then
                    For jj = 10 To 1 Step -1
                        ii = 8
                    Next
                    Combo3.Focus()
                End If
            End If
        Else
            ' Only single-line mode passes keys to KeyF; multiline mode leaves Enter to the box
            ' itself.
            DateFormatDll.Module1.KeyF(eventArgs)
        End If
        jj = 0

    End Sub

    Private Sub Text37_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text37.Leave
        On Error Resume Next
        Text37.BackColor = System.Drawing.Color.White
        ' Multiline remarks keep their text and have the caret moved to the start; single-line
        ' remarks are trimmed on leaving.
        If RkCheckRemarksMultiline() = 1 Then
            Text37.SelectionStart = 0
        Else
            Text37.Text = Text37.Text.Trim
        End If
    End Sub

    Private Sub Text43_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Enter
        On Error Resume Next
        Text43.SelectAll()
        Text43.BackColor = System.Drawing.Color.Lime
    End Sub

    Private Sub Text43_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text43.KeyPress
        On Error Resume Next
        DateFormatDll.Module1.KeyF(eventArgs)
        eventArgs.KeyChar = ChrW(Sk_Mod_Req_Globalfunction.KeyValidate(Asc(eventArgs.KeyChar)))
    End Sub

    '*****************************
    '* Remove the Lime colour while cursor leaves this box
    '*******************************
    Private Sub Text43_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text43.Leave
        Text43.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub Text43_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles Text43.Validating
        On Error Resume Next
        ' Non-numeric text is not refused here. A negative number cancels, and any other number is
        ' rewritten with two decimals, so "12.5" becomes "12.50".
        If IsNumeric(Text43.Text) = False Then
            If Text43.Text.Trim.Length > 0 Then
            End If
        Else
            If Val(Text43.Text) < 0 Then
                eventArgs.Cancel = True
            Else
                Text43.Text = Format(Val(Text43.Text), "########0.00")
            End If
        End If
    End Sub

    '**********************************************************
    '* It calls modify function for modification of Issue Entry details *
    '**********************************************************
    Private Sub Text5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.TextChanged
        On Error Resume Next

        ' Unless Command2 shows "&Modify", JK_RejectAll is called with Text78's text and
        ' "surplus", keyed by this form's window handle so other open instances are kept apart.
        If Command2.Text <> "&Modify" Then
            pmsessgballSurplus.JK_RejectAll(Text78.Text, "surplus", Me.Handle.ToInt32, 1, Text5)
        End If

        ' The serial held under "invno" for this window handle is checked against Text78 first and
        ' saved afterwards; both calls use pms.Db.
        SK_CheckMultiIntSnoDAO(Text5, Text78, "invno", "", "surplus", pms.Db, CStr(Me.Handle.ToInt32))
        SK_SavemultiIntSnoDAO(Text5, "invno", "surplus", pms.Db, CStr(Me.Handle.ToInt32))

        ' The form is cleared before SurplusEditRead loads the entry numbered in Text5, so no
        ' values from the previous entry remain.
        SurplusClear(Me)
        SurplusEditRead(Text5.Text, pmsFrmOtherInfoSurplus, Me)
        ' Modify rights are set again after each reload, with a zero number, an empty date of
        ' DateTime.MinValue and blank texts.
        Sk_SetModifyRights(Me, 0, False, DateTime.MinValue, "", "", False)

    End Sub

    Private Sub Text5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text5.Enter
        On Error Resume Next
        Text5.SelectAll()
        Text5.BackColor = System.Drawing.Color.Lime
    End Sub

End Class
