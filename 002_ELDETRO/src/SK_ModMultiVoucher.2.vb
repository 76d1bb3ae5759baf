' Manages the line grid of a multi-line voucher form in two layouts: a type 3 layout with CR/DR
' type, party, CR amount, DR amount and an extra value per row, and a type 1 layout with party,
' one amount and an extra value. The add routines check the header fields first (voucher type,
' number, date, mode of payment), then the line fields, append a row and update running totals
' kept as text in labels: Label18 is the row count, Label20 the CR total and Label22 the DR total.
' The remove routines reverse that work for the selected row. The status routines re-sum the grid
' to suggest the amount that would balance the voucher. Every routine runs under On Error Resume
' Next, so a failing statement is skipped and the rest still runs.
Partial Module SK_ModMultiVoucher
    ''' <summary>
    ''' Adds one row to the type 3 grid. Each check that fails shows a message, moves focus to the
    ''' missing field and leaves the grid untouched, so no row is added until every check passes.
    ''' </summary>
    Public Sub Sk_FillMultiVoucherGridType3(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim RwIndex As Integer
        With SK_FrmMultiVoucher
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Voucher Type ???", vbInformation)
                .Text2.Focus()
                Exit Sub
            End If
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Voucher No ???", vbInformation)
                .Text1.Focus()
                Exit Sub
            End If
            ' Once the spaces are removed, an empty masked date leaves only its two separators,
            ' "//", which means no digit was typed.
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Voucher Date ???", vbInformation)
                .MaskEdBox1.Focus()
                Exit Sub
            End If
            ' A mode of payment is only required when Check7 is ticked; see Sk_MopExists.
            If Sk_MopExists(SK_FrmMultiVoucher) = False Then
                MsgBox("Please Enter Mode Of Payment ???", vbInformation)
                .Text3.Focus()
                Exit Sub
            End If
            If .Text13.Text.Trim = "" Then
                MsgBox("Please Enter CR/DR Type ???", vbInformation)
                .Text13.Focus() : Exit Sub
            End If
            If LTrim(RTrim(.Text7.Text)) = "" Then
                MsgBox("Please Enter A/C Party Name ???", vbInformation)
                .Text7.Focus() : Exit Sub
            End If
            ' Only the amount that matches the chosen type is checked. The other box may be blank,
            ' and Val then gives 0. If Text13 is neither "DR" nor "CR", no amount is checked at
            ' all.
            If .Text13.Text = "DR" Then
                If .Text9.Text.Trim = "" Then
                    MsgBox("Please Enter DR Amount ???", vbInformation)
                    .Text9.Focus() : Exit Sub
                End If
                If Val(.Text9.Text) = 0 Then
                    MsgBox("Please Enter DR Amount ???", vbInformation)
                    .Text9.Focus() : Exit Sub
                End If
            ElseIf .Text13.Text = "CR" Then
                If .Text8.Text.Trim = "" Then
                    MsgBox("Please Enter CR Amount ???", vbInformation)
                    .Text8.Focus() : Exit Sub
                End If
                If Val(.Text8.Text) = 0 Then
                    MsgBox("Please Enter CR Amount ???", vbInformation)
                    .Text8.Focus() : Exit Sub
                End If
            End If
            ' Grid rows are numbered from zero and row 0 is the header, so the current row count
            ' is the index of the new row. For example, Rows = 3 puts the new row at index 3 and
            ' raises Rows to 4.
            RwIndex = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = RwIndex + 1
            .MSHFlexGrid1.TextMatrix(RwIndex, 0) = .Text13.Text.Trim
            .MSHFlexGrid1.TextMatrix(RwIndex, 1) = .Text7.Text.Trim
            ' Both amounts are stored with two decimals. For example, "1500" becomes "1500.00" and
            ' a blank box becomes "0.00".
            .MSHFlexGrid1.TextMatrix(RwIndex, 2) = Format(Val(.Text8.Text), "########0.00")
            .MSHFlexGrid1.TextMatrix(RwIndex, 3) = Format(Val(.Text9.Text), "########0.00")
            .MSHFlexGrid1.TextMatrix(RwIndex, 4) = Val(.Text24.Text)
            '----------------------------------------------------------------------------------------
            .Label18.Text = Val(.Label18.Text) + 1
            ' The totals are stored as formatted text and read back with Val, so each update
            ' parses the label, adds to it and formats it again.
            .Label20.Text = Val(.Label20.Text) + Val(.Text8.Text)
            .Label20.Text = Format(Val(.Label20.Text), "########0.00")
            .Label22.Text = Val(.Label22.Text) + Val(.Text9.Text)
            .Label22.Text = Format(Val(.Label22.Text), "########0.00")
            ' Command3 is enabled only while the CR total equals the DR total. For example, CR
            ' 500.00 with DR 500.00 enables it, while CR 500.00 with DR 300.00 disables it.
            If Val(.Label20.Text) = Val(.Label22.Text) Then
                .Command3.Enabled = True
            Else
                .Command3.Enabled = False
            End If
            ' Keeps row 0 fixed as the header once at least one data row exists.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
            End If
            .Text13.Text = ""
            .Text7.Text = ""
            .Text8.Text = ""
            .Text9.Text = ""
            .Text24.Text = ""
            ' Runs after the entry boxes are cleared, so the next line's type and amount can be
            ' filled in from the grid totals.
            Sk_CrDrStatus(SK_FrmMultiVoucher)
            .Label37.Text = "0.00"
        End With
        RwIndex = 0
    End Sub
    ''' <summary>
    ''' Returns True when Check7 is not ticked. When it is ticked, it returns True only if Text3 is
    ''' not blank. The two If blocks cover both states of the box, so the result is always set.
    ''' </summary>
    Public Function Sk_MopExists(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher) As Boolean
        On Error Resume Next
        With SK_FrmMultiVoucher
            If .Check7.Checked = False Then
                Sk_MopExists = True
            End If
            If .Check7.Checked = True Then
                If .Text3.Text.Trim = "" Then
                    Sk_MopExists = False
                Else
                    Sk_MopExists = True
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Adds up the CR column (2) over rows marked "CR" and the DR column (3) over rows marked "DR",
    ''' skipping the header and rows with any other type. It then pre-fills the side that would
    ''' balance the voucher. For example, with CR rows of 1000 and 200 and one DR row of 700, CR is
    ''' 1200 and DR is 700, so the type becomes DR, Text9 becomes "500.00", Text8 becomes "0.00",
    ''' and only the DR box stays enabled.
    ''' </summary>
    Public Sub Sk_CrDrStatus(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        ' Both variables are Double. Amount1 collects the DR total and amount2 collects the CR
        ' total.
        Dim Amount1, amount2 As Double
        Dim Amount3 As Double
        Dim strDrCrType As String = String.Empty
        Dim cnt As Integer
        With SK_FrmMultiVoucher
            If .MSHFlexGrid1.Rows > 1 Then
                For cnt = 1 To .MSHFlexGrid1.Rows - 1
                    strDrCrType = .MSHFlexGrid1.TextMatrix(cnt, 0)
                    If strDrCrType = "CR" Then
                        Amount3 = .MSHFlexGrid1.TextMatrix(cnt, 2)
                        amount2 = Val(amount2) + Val(Amount3)
                    ElseIf strDrCrType = "DR" Then
                        Amount3 = .MSHFlexGrid1.TextMatrix(cnt, 3)
                        Amount1 = Val(Amount1) + Val(Amount3)
                    End If
                Next
            End If
            If Val(amount2) > Val(Amount1) Then
                .Text13.Text = "DR"
                .Text9.Text = Val(amount2) - Val(Amount1)
                .Text9.Text = Format(Val(.Text9.Text), "########0.00")
                .Text8.Text = "0.00"
                .Text9.Enabled = True
                .Text8.Enabled = False
                .Text7.Focus()
            ElseIf Val(Amount1) > Val(amount2) Then
                .Text13.Text = "CR"
                .Text8.Text = Val(Amount1) - Val(amount2)
                .Text8.Text = Format(Val(.Text8.Text), "########0.00")
                .Text9.Text = "0.00"
                .Text9.Enabled = False
                .Text8.Enabled = True
                .Text7.Focus()
            Else
                .Text9.Enabled = False
                .Text8.Enabled = False
                .Text13.Focus()
            End If
        End With
        Amount1 = 0
        amount2 = 0
        Amount3 = 0
        strDrCrType = Nothing
        cnt = 0
    End Sub
    ''' <summary>
    ''' Uses the same sums as Sk_CrDrStatus but only fills in the CR amount, and only when DR
    ''' exceeds CR. For example, DR 900 with CR 400 gives Text8 "500.00" and Text9 "0.00". Otherwise
    ''' both boxes are cleared. The type field, enabled states and focus are left unchanged.
    ''' </summary>
    Public Sub Sk_CrStatus(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim Amount1, amount2 As Double
        Dim Amount3 As Double
        Dim strDrCrType As String = String.Empty
        Dim cnt As Integer
        With SK_FrmMultiVoucher
            If .MSHFlexGrid1.Rows > 1 Then
                For cnt = 1 To .MSHFlexGrid1.Rows - 1
                    strDrCrType = .MSHFlexGrid1.TextMatrix(cnt, 0)
                    If strDrCrType = "CR" Then
                        Amount3 = .MSHFlexGrid1.TextMatrix(cnt, 2)
                        amount2 = Val(amount2) + Val(Amount3)
                    ElseIf strDrCrType = "DR" Then
                        Amount3 = .MSHFlexGrid1.TextMatrix(cnt, 3)
                        Amount1 = Val(Amount1) + Val(Amount3)
                    End If
                Next
            End If
            If Val(Amount1) > Val(amount2) Then
                .Text8.Text = Val(Amount1) - Val(amount2)
                .Text8.Text = Format(Val(.Text8.Text), "########0.00")
                .Text9.Text = "0.00"
            Else
                .Text8.Text = ""
                .Text9.Text = ""
            End If
        End With
        Amount1 = 0
        amount2 = 0
        Amount3 = 0
        strDrCrType = Nothing
        cnt = 0
    End Sub
    ''' <summary>
    ''' Mirror of Sk_CrStatus: when CR exceeds DR, the difference goes into the DR box. For example,
    ''' CR 800 with DR 300 gives Text9 "500.00". Otherwise both boxes are cleared.
    ''' </summary>
    Public Sub Sk_DrStatus(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim Amount1, amount2 As Double
        Dim Amount3 As Double
        Dim strDrCrType As String = String.Empty
        Dim cnt As Integer
        With SK_FrmMultiVoucher
            If .MSHFlexGrid1.Rows > 1 Then
                For cnt = 1 To .MSHFlexGrid1.Rows - 1
                    strDrCrType = .MSHFlexGrid1.TextMatrix(cnt, 0)
                    If strDrCrType = "CR" Then
                        Amount3 = .MSHFlexGrid1.TextMatrix(cnt, 2)
                        amount2 = Val(amount2) + Val(Amount3)
                    ElseIf strDrCrType = "DR" Then
                        Amount3 = .MSHFlexGrid1.TextMatrix(cnt, 3)
                        Amount1 = Val(Amount1) + Val(Amount3)
                    End If
                Next
            End If
            If Val(amount2) > Val(Amount1) Then
                .Text9.Text = Val(amount2) - Val(Amount1)
                .Text9.Text = Format(Val(.Text9.Text), "########0.00")
                .Text8.Text = "0.00"
            Else
                .Text8.Text = ""
                .Text9.Text = ""
            End If
        End With
        Amount1 = 0
        amount2 = 0
        Amount3 = 0
        strDrCrType = Nothing
        cnt = 0
    End Sub
    ''' <summary>
    ''' Removes the selected type 3 row. Its values are loaded back into the entry boxes so the line
    ''' can be edited and added again. If the selected row is the header (0), nothing happens.
    ''' </summary>
    Public Sub SK_RemoveMultiVoucherGridType3Item(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim RwIndex As Integer
        With SK_FrmMultiVoucher
            RwIndex = .MSHFlexGrid1.Row
            If RwIndex > 0 Then
                .Text13.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 0)
                .Text7.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 1)
                .Text8.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 2)
                .Text9.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 3)
                .Text24.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 4)
                .Label18.Text = Val(.Label18.Text) - 1
                ' Subtracts the same values that were just copied into Text8 and Text9, which
                ' undoes what the add routine put into the totals.
                .Label20.Text = Val(.Label20.Text) - Val(.Text8.Text)
                .Label20.Text = Format(Val(.Label20.Text), "########0.00")
                .Label22.Text = Val(.Label22.Text) - Val(.Text9.Text)
                .Label22.Text = Format(Val(.Label22.Text), "########0.00")
                ' The balance is checked again after the totals change, so Command3 follows the
                ' new totals.
                If Val(.Label20.Text) = Val(.Label22.Text) Then
                    .Command3.Enabled = True
                Else
                    .Command3.Enabled = False
                End If
                ' Copies each row after the selected one up by one position until the last row is
                ' reached. Shrinking Rows then drops the leftover copy at the end. For example,
                ' with Rows = 5 and row 2 removed, rows 3 and 4 move into 2 and 3, and Rows
                ' becomes 4. If the last row is selected, the loop does not run.
                While RwIndex <> .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.TextMatrix(RwIndex, 0) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 0)
                    .MSHFlexGrid1.TextMatrix(RwIndex, 1) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 1)
                    .MSHFlexGrid1.TextMatrix(RwIndex, 2) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 2)
                    .MSHFlexGrid1.TextMatrix(RwIndex, 3) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 3)
                    .MSHFlexGrid1.TextMatrix(RwIndex, 4) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 4)
                    RwIndex = RwIndex + 1
                End While
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                .Text13.Focus()
            End If
        End With
        RwIndex = 0
    End Sub
    ''' <summary>
    ''' Adds one row to the type 1 grid. This layout has a single amount in Text11. Text14 only
    ''' decides whether the messages say CR (1) or DR (2).
    ''' </summary>
    Public Sub Sk_FillMultiVoucherGridType1(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim RwIndex As Integer
        With SK_FrmMultiVoucher
            If .Text2.Text.Trim = "" Then
                MsgBox("Please Enter Voucher Type ???", vbInformation)
                .Text2.Focus()
                Exit Sub
            End If
            If .Text1.Text.Trim = "" Then
                MsgBox("Please Enter Voucher No ???", vbInformation)
                .Text1.Focus()
                Exit Sub
            End If
            If Replace(.MaskEdBox1.Text, " ", "") = "//" Then
                MsgBox("Please Enter Voucher Date ???", vbInformation)
                .MaskEdBox1.Focus()
                Exit Sub
            End If
            If Sk_MopExists(SK_FrmMultiVoucher) = False Then
                MsgBox("Please Enter Mode Of Payment ???", vbInformation)
                .Text3.Focus()
                Exit Sub
            End If
            If .Text10.Text.Trim = "" Then
                MsgBox("Please Enter A/C Party Name ???", vbInformation)
                .Text10.Focus() : Exit Sub
            End If
            If .Text11.Text.Trim = "" Then
                ' The value of Text14 only changes the message text. Focus moves to Text11 and the
                ' routine exits whatever that value is.
                If .Text14.Text = 1 Then
                    MsgBox("Please Enter CR Amount ???", vbInformation)
                End If
                If .Text14.Text = 2 Then
                    MsgBox("Please Enter DR Amount ???", vbInformation)
                End If
                .Text11.Focus()
                Exit Sub
            End If
            If Val(.Text11.Text) = 0 Then
                If .Text14.Text = 1 Then
                    MsgBox("CR Amount Cannot Be Zero ???", vbInformation)
                End If
                If .Text14.Text = 2 Then
                    MsgBox("DR Amount Cannot Be Zero ???", vbInformation)
                End If

                .Text11.Focus()
                Exit Sub
            End If
            ' Uses the same append pattern as type 3. Column 0 holds the party, column 1 the
            ' amount with two decimals and column 2 the value from Text25.
            RwIndex = .MSHFlexGrid1.Rows
            .MSHFlexGrid1.Rows = RwIndex + 1
            .MSHFlexGrid1.TextMatrix(RwIndex, 0) = .Text10.Text.Trim
            .MSHFlexGrid1.TextMatrix(RwIndex, 1) = Format(Val(.Text11.Text), "########0.00")
            .MSHFlexGrid1.TextMatrix(RwIndex, 2) = Val(.Text25.Text)
            '----------------------------------------------------------------------------------------
            .Label18.Text = Val(.Label18.Text) + 1
            ' In this layout only Label22 builds up; Label20 is not touched.
            .Label22.Text = Val(.Label22.Text) + Val(.Text11.Text)
            .Label22.Text = Format(Val(.Label22.Text), "########0.00")
            ' Command3 is enabled as soon as any data row exists, with no balance check as in type
            ' 3.
            If .MSHFlexGrid1.Rows > 1 Then
                .MSHFlexGrid1.FixedRows = 1
                .Command3.Enabled = True
            End If
            .Text10.Text = ""
            .Text11.Text = ""
            .Text25.Text = ""
            .Text10.Focus()
            .Label37.Text = "0.00"
        End With
        RwIndex = 0
    End Sub
    ''' <summary>
    ''' Removes the selected type 1 row. It reloads the row into the entry boxes, subtracts its
    ''' amount from Label22 and shifts the later rows up, just as the type 3 remove routine does.
    ''' </summary>
    Public Sub SK_RemoveMultiVoucherGridType1Item(ByVal SK_FrmMultiVoucher As SK_FrmMultiVoucher)
        On Error Resume Next
        Dim RwIndex As Integer
        With SK_FrmMultiVoucher
            RwIndex = .MSHFlexGrid1.Row
            If RwIndex > 0 Then
                .Text10.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 0)
                .Text11.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 1)
                .Text25.Text = .MSHFlexGrid1.TextMatrix(RwIndex, 2)
                .Label18.Text = Val(.Label18.Text) - 1
                .Label22.Text = Val(.Label22.Text) - Val(.Text11.Text)
                .Label22.Text = Format(Val(.Label22.Text), "########0.00")
                While RwIndex <> .MSHFlexGrid1.Rows - 1
                    .MSHFlexGrid1.TextMatrix(RwIndex, 0) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 0)
                    .MSHFlexGrid1.TextMatrix(RwIndex, 1) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 1)
                    .MSHFlexGrid1.TextMatrix(RwIndex, 2) = .MSHFlexGrid1.TextMatrix(RwIndex + 1, 2)
                    RwIndex = RwIndex + 1
                End While
                .MSHFlexGrid1.Rows = .MSHFlexGrid1.Rows - 1
                ' After the grid shrinks, Command3 stays enabled while at least one data row
                ' remains and is disabled once only the header is left.
                If .MSHFlexGrid1.Rows > 1 Then
                    .MSHFlexGrid1.FixedRows = 1
                    .Command3.Enabled = True
                Else
                    .Command3.Enabled = False
                End If
                .Text10.Focus()
            End If
        End With
        RwIndex = 0
    End Sub
End Module
