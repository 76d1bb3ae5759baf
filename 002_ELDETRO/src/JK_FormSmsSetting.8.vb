' Drives the SMS screen's special-report grid. The Command10 button picks a report from the text
' in Text23 and fills the shared grid dg, either through asMdlSMSPartyOutstanding loaders or, for
' DWM STATUS, from a comma-separated summary string. The grid's mouse, key and double-click
' handlers then read and change that grid. Each list report keeps a per-row 0/1 selection flag in
' a report-specific column and shows it as a picture in column 0: Image7 when the flag is 1 and
' Image6 when it is 0. The handlers depend on Text23 and TxtInvoiceType still holding the values
' used when the grid was loaded, because those values decide which column holds the flag.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class JK_FormSmsSetting
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    ''' <summary>
    ''' Picture for an unselected row in column 0. It is also passed to every loader in
    ''' asMdlSMSPartyOutstanding.
    ''' </summary>
    Public WithEvents Image6 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Picture for a selected row in column 0. It is shown whenever a row's flag is switched to 1.
    ''' </summary>
    Public WithEvents Image7 As System.Windows.Forms.PictureBox
    ''' <summary>
    ''' Shown for the party and invoice list reports and hidden for the DWM STATUS summary.
    ''' </summary>
    Public WithEvents Label31 As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Loads dg with the report named in Text23, compared without regard to case. On Error Resume
    ''' Next means a failing statement is skipped and the method carries on. If the text matches no
    ''' branch, the grid keeps its previous contents.
    ''' </summary>
    Private Sub Command10_Click(sender As Object, e As EventArgs) Handles Command10.Click
        On Error Resume Next
        Dim aSMSSTR As String = String.Empty
        Dim aIsChecked As Boolean
        Dim aReturn() As String
        Dim aFromdate As String = String.Empty
        Dim aCash As String = String.Empty
        Dim aCredit As String = String.Empty
        Dim aTotalSale As String = String.Empty
        Dim aCreditNote As String = String.Empty
        Dim aPurchase As String = String.Empty
        Dim aDebitNote As String = String.Empty
        Dim aCollection As String = String.Empty
        Dim aExpense As String = String.Empty
        Dim aCashclose As String = String.Empty
        Dim aCashTobank As String = String.Empty

        If Text23.Text.ToUpper = "SALES OUTSTANDING" Then
            Label31.Visible = True
            ' The loader receives the grid, the unselected picture and the Check3 state. The IIf
            ' only turns the checkbox state into a Boolean.
            asMdlSMSPartyOutstanding.asShowSMSPartyOutstanding(dg, Image6, IIf(Check3.Checked = True, True, False))
        ElseIf Text23.Text.ToUpper = "DWM STATUS" Then
            Label31.Visible = False
            If Check3.Checked = True Then
                aIsChecked = True
            Else
                aIsChecked = False
            End If
            ' The result is read as at least 11 comma-separated fields: a date range followed by
            ' ten amounts, in the order of the rows below.
            aSMSSTR = PMSModMailSMS.RG_DMWReportEmailSMS(aIsChecked)
            aReturn = Split(aSMSSTR, ",")
            aFromdate = ""
            aCash = ""
            aCredit = ""
            aTotalSale = ""
            aCreditNote = ""
            aPurchase = ""
            aDebitNote = ""
            aCollection = ""
            aExpense = ""
            aCashclose = ""
            aCashTobank = ""
            ' If the string has fewer than 11 fields, the out-of-range index raises an error. That
            ' statement is skipped, so the variable keeps the empty value set just above and the
            ' matching grid cell stays blank.
            aFromdate = aReturn(0)
            ' Removes every ".00" from the text. For example, "1500.00" becomes "1500", while
            ' "1500.50" stays unchanged.
            aCash = Replace(aReturn(1), ".00", "")
            aCredit = Replace(aReturn(2), ".00", "")
            aTotalSale = Replace(aReturn(3), ".00", "")
            aCreditNote = Replace(aReturn(4), ".00", "")
            aPurchase = Replace(aReturn(5), ".00", "")
            aDebitNote = Replace(aReturn(6), ".00", "")
            aCollection = Replace(aReturn(7), ".00", "")
            aExpense = Replace(aReturn(8), ".00", "")
            aCashclose = Replace(aReturn(9), ".00", "")
            aCashTobank = Replace(aReturn(10), ".00", "")
            ''''''''3 col section
            dg.Rows = 0
            dg.Cols = 3
            dg.Rows = 12
            dg.FixedRows = 0
            ' Column 0 stays a fixed column but is shrunk to width 1 further down, so only the
            ' description and value columns are seen.
            dg.FixedCols = 1

            dg.set_TextMatrix(0, 1, "DESCRIPTION")
            dg.set_ColWidth(1, 2500)
            ' Flex grid alignment 1 left-aligns the descriptions; alignment 7 below right-aligns
            ' the values, both centred vertically.
            dg.set_ColAlignment(1, 1)
            dg.set_TextMatrix(0, 2, "VALUES")
            dg.set_ColWidth(2, 2500)
            dg.set_ColAlignment(2, 7)

            dg.set_TextMatrix(1, 1, "DATE RANGE")
            dg.set_TextMatrix(1, 2, aFromdate)
            dg.set_TextMatrix(2, 1, "CASH SALE")
            dg.set_TextMatrix(2, 2, aCash)
            dg.set_TextMatrix(3, 1, "CREDIT SALE")
            dg.set_TextMatrix(3, 2, aCredit)
            dg.set_TextMatrix(4, 1, "TOTAL SALE")
            dg.set_TextMatrix(4, 2, aTotalSale)
            dg.set_TextMatrix(5, 1, "CREDIT NOTE")
            dg.set_TextMatrix(5, 2, aCreditNote)
            dg.set_TextMatrix(6, 1, "PURCHASE")
            dg.set_TextMatrix(6, 2, aPurchase)
            dg.set_TextMatrix(7, 1, "DEBIT NOTE")
            dg.set_TextMatrix(7, 2, aDebitNote)
            dg.set_TextMatrix(8, 1, "COLLECTION")
            dg.set_TextMatrix(8, 2, aCollection)
            dg.set_TextMatrix(9, 1, "EXPENSE")
            dg.set_TextMatrix(9, 2, aExpense)
            dg.set_TextMatrix(10, 1, "CASH CLOSING")
            dg.set_TextMatrix(10, 2, aCashclose)
            dg.set_TextMatrix(11, 1, "CASH TO BANK")
            dg.set_TextMatrix(11, 2, aCashTobank)
            dg.set_ColWidth(0, 1)
            dg.FixedRows = 0
            dg.FixedCols = 1


        ElseIf Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then
            Label31.Visible = True
            asMdlSMSPartyOutstanding.rkShowSMSSaleInvoiceWiseOutstanding(dg, Image6, IIf(Check3.Checked = True, True, False))
        ElseIf Text23.Text.ToUpper = "INVOICE BULK SMS" Then
            If TxtInvoiceType.Text.ToUpper = "SALE" Then
                Label31.Visible = True
                asMdlSMSPartyOutstanding.rkShowInvoiceBulkSmsSale(dg, Image6, IIf(Check3.Checked = True, True, False))
            ElseIf TxtInvoiceType.Text.ToUpper = "TOUT" Then
                Label31.Visible = True
                asMdlSMSPartyOutstanding.rkShowInvoiceBulkSmsTOUT(dg, Image6, IIf(Check3.Checked = True, True, False))
            ElseIf TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
                Label31.Visible = True
                asMdlSMSPartyOutstanding.rkShowInvoiceBulkSmsMRCPT(dg, Image6, IIf(Check3.Checked = True, True, False))
            ElseIf TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then
                Label31.Visible = True
                asMdlSMSPartyOutstanding.rkShowInvoiceBulkSmsEMIAlert(dg, Image6, IIf(Check3.Checked = True, True, False))
            End If
        End If

        ' A grid with more than one row has at least one row below the header, so focus goes to
        ' the grid. Otherwise it goes back to the button so the user can try again.
        If dg.Rows > 1 Then
            dg.Focus()
        Else
            Command10.Focus()
        End If

        aSMSSTR = Nothing
        aIsChecked = Nothing
        aFromdate = Nothing
        aCash = Nothing
        aCredit = Nothing
        aTotalSale = Nothing
        aCreditNote = Nothing
        aPurchase = Nothing
        aDebitNote = Nothing
        aCollection = Nothing
        aExpense = Nothing
        aCashclose = Nothing
        aCashTobank = Nothing
    End Sub

    ''' <summary>
    ''' Switches the screen to the special-report view. The shared grid is moved into PanSpecialsms,
    ''' because adding a WinForms control to another container's Controls removes it from its old
    ''' parent. The panel is then resized and the other panels are hidden.
    ''' </summary>
    Private Sub RadSO_CheckedChanged(sender As Object, e As EventArgs) Handles RadSO.CheckedChanged
        On Error Resume Next
        If RadSO.Checked = True Then
            pnlCompose.Visible = False
            PanSpecialsms.Controls.Add(dg)
            LabMenuTxt.Text = "Compose"
            PanSpecialsms.Location = New System.Drawing.Point(41, 54)
            PanSpecialsms.Size = New System.Drawing.Size(787, 432)

            PnlTemplate.Visible = False
            PnlSettings.Visible = False
            pnlContainer.Visible = False
            pnlHistory.Visible = False
            pnlCompose.Visible = False

            PanelSmsType.Visible = True
            PanSpecialsms.Visible = True
            ' A grid that is exactly 2 by 2 is emptied before the user picks a report. Any other
            ' size, such as a report loaded earlier, is kept.
            If dg.Rows = 2 And dg.Cols = 2 Then
                dg.Rows = 0
            End If
            Text23.Focus()
        Else
            PanSpecialsms.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' A mouse click on column 0 of a data row toggles that row's selection flag. The flag sits in
    ''' column 19 for SALES OUTSTANDING, 15 for SALEINVOICEWISE OUTSTANDING, 8 for SALE, TOUT or
    ''' MONEY RECIEPT, and 14 for EMI ALERT. The invoice-type tests look at TxtInvoiceType alone,
    ''' not at Text23.
    ''' </summary>
    Private Sub dg_ClickEvent(eventSender As Object, eventArgs As EventArgs) Handles dg.ClickEvent
        On Error Resume Next
        If Text23.Text.ToUpper = "SALES OUTSTANDING" Then
            ' Row 0 is the header, so clicks there are ignored.
            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    ' Val of a blank or non-numeric cell gives 0, so a missing flag counts as
                    ' unselected and the first click selects the row. The CellPicture set next
                    ' applies to the current cell, which is why Col is moved to 0 first.
                    If Val(dg.get_TextMatrix(dg.Row, 19)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 19, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 19, 0)
                    End If
                End If
            End If
        End If
        If Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then
            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 15)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 15, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 15, 0)
                    End If
                End If
            End If
        End If
        If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 8)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 8, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 8, 0)
                    End If
                End If
            End If
        End If
        If TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then
            If dg.Row > 0 Then
                If dg.MouseCol = 0 Then
                    dg.Col = 0
                    If Val(dg.get_TextMatrix(dg.Row, 14)) = 0 Then
                        dg.CellPicture = Image7.Image
                        dg.set_TextMatrix(dg.Row, 14, 1)
                    Else
                        dg.CellPicture = Image6.Image
                        dg.set_TextMatrix(dg.Row, 14, 0)
                    End If
                End If
            End If
        End If

        ' This local is declared but never read.
        Dim aLoop As Integer = 0

    End Sub

    ''' <summary>
    ''' Gives the keyboard the same toggle as the click handler: pressing space while the current
    ''' cell is in column 0 flips the report's flag column, using the same column numbers. Picture
    ''' alignment 4 centres the marker in the cell.
    ''' </summary>
    Private Sub dg_KeyPressEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles dg.KeyPressEvent
        On Error Resume Next
        If Text23.Text.ToUpper = "SALES OUTSTANDING" Then
            ' Only the space key toggles; every other key is ignored here.
            If eventArgs.keyAscii = Asc(" ") Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 19)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 19, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 19, 0)
                    End If
                End If
            End If
        End If
        If Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then
            If eventArgs.keyAscii = Asc(" ") Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 15)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 15, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 15, 0)
                    End If
                End If
            End If
        End If
        If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
            If eventArgs.keyAscii = Asc(" ") Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 8)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 8, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 8, 0)
                    End If
                End If
            End If
        End If
        If TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then
            If eventArgs.keyAscii = Asc(" ") Then
                If dg.Col = 0 Then
                    If Val(dg.get_TextMatrix(dg.Row, 14)) = 0 Then
                        dg.Col = 0
                        dg.CellPicture = Image7.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 14, 1)
                    Else
                        dg.Col = 0
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 14, 0)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works with dg_SelChange to highlight only the current cell. Leaving a cell restores
    ''' &amp;H80000005, the OLE system colour for the window background.
    ''' </summary>
    Private Sub dg_LeaveCell(eventSender As Object, eventArgs As EventArgs) Handles dg.LeaveCell
        On Error Resume Next
        dg.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
    End Sub

    ''' <summary>
    ''' Paints the newly selected cell light blue. dg_LeaveCell restores it when focus moves on.
    ''' </summary>
    Private Sub dg_SelChange(eventSender As Object, eventArgs As EventArgs) Handles dg.SelChange
        On Error Resume Next
        dg.CellBackColor = Color.FromArgb(194, 224, 255)
    End Sub
    ''' <summary>
    ''' For invoice bulk SMS lists, double-clicking any column except the column-0 selector shows a
    ''' summary of that row. It uses column 1 for the number, 2 for the date, 3 for the party, 4 for
    ''' the amount, 5 for the phone and 7 for the message. No error handler is set here, unlike the
    ''' other grid handlers.
    ''' </summary>
    Private Sub dg_DblClick(eventSender As Object, eventArgs As EventArgs) Handles dg.DblClick
        Dim aStr1 As String = String.Empty
        Dim aStr2 As String = String.Empty
        Dim aStr3 As String = String.Empty
        Dim aStr10 As String = String.Empty
        Dim aStr4 As String = String.Empty
        Dim AStr5 As String = String.Empty
        Dim AStr6 As String = String.Empty
        Dim nRow As Integer
        If Text23.Text.ToUpper = "INVOICE BULK SMS" Then
            ' VOUCHER is accepted here, although Command10_Click has no loader for it.
            If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Or TxtInvoiceType.Text.ToUpper = "VOUCHER" Then
                aStr1 = ""
                aStr2 = ""
                aStr3 = ""
                aStr10 = ""
                aStr4 = ""
                AStr5 = ""
                AStr6 = ""
                If dg.Col > 0 Then
                    nRow = dg.Row
                    ' Money receipts use receipt labels and call the column-4 value an amount. The
                    ' other types call it the gross.
                    If TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
                        aStr2 = "Mno: " & dg.get_TextMatrix(nRow, 1)
                        aStr3 = "MDate: " & dg.get_TextMatrix(nRow, 2)
                        aStr4 = "Amount: " & dg.get_TextMatrix(nRow, 4)
                    Else
                        aStr2 = "InvNo: " & dg.get_TextMatrix(nRow, 1)
                        aStr3 = "InvDate: " & dg.get_TextMatrix(nRow, 2)
                        aStr4 = "Gross: " & dg.get_TextMatrix(nRow, 4)
                    End If

                    aStr10 = "Party Name: " & dg.get_TextMatrix(nRow, 3)

                    AStr5 = "Phone No: " & dg.get_TextMatrix(nRow, 5)
                    AStr6 = "Message: " & dg.get_TextMatrix(nRow, 7)
                    ' Each part ends with a space and a line break. For example, a sale row gives
                    ' six lines, starting with "InvNo: 12" and ending with "Message: " plus the
                    ' column-7 text.
                    aStr1 = aStr2 & " " & vbCrLf & aStr3 & " " & vbCrLf & aStr10 & " " & vbCrLf & aStr4 & " " & vbCrLf & AStr5 & " " & vbCrLf & AStr6
                    MsgBox(aStr1)
                End If


            End If

        End If

        aStr1 = Nothing
        aStr2 = Nothing
        aStr3 = Nothing
        aStr10 = Nothing
        aStr4 = Nothing
        AStr5 = Nothing
        AStr6 = Nothing
        nRow = Nothing

    End Sub
    ''' <summary>
    ''' Key code 114 is F3. With no modifier held, F3 selects every data row. With any modifier
    ''' value (shift, ctrl or alt) in eventArgs.shift, it clears every row. Each report uses the
    ''' same flag column as in the click handler.
    ''' </summary>
    Private Sub dg_KeyDownEvent(eventSender As Object, eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles dg.KeyDownEvent
        On Error Resume Next
        Dim aLoop As Integer
        If eventArgs.keyCode = 114 Then
            If Text23.Text.ToUpper = "SALES OUTSTANDING" Then
                If eventArgs.shift = 0 Then
                    ' The loop starts at 1 to skip the header. On a grid with one or no rows, Rows
                    ' - 1 is below 1 and nothing happens. Moving Row and Col is needed because
                    ' CellPicture acts on the current cell, so the current cell is left on the
                    ' last row, column 0.
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        ' Rows already flagged 1 are left alone. F3 therefore only adds selections
                        ' and never toggles a row off.
                        If Val(dg.get_TextMatrix(dg.Row, 19)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.set_TextMatrix(dg.Row, 19, 1)
                        End If
                    Next
                Else
                    ' The clearing pass does not check the current flag; it sets every row to 0
                    ' and puts back the unselected picture.
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 19, 0)
                    Next
                End If
            End If
            If Text23.Text.ToUpper = "SALEINVOICEWISE OUTSTANDING" Then
                If eventArgs.shift = 0 Then
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        If Val(dg.get_TextMatrix(dg.Row, 15)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.set_TextMatrix(dg.Row, 15, 1)
                        End If
                    Next
                Else
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 15, 0)
                    Next
                End If
            End If
            ' As in the other handlers, this test depends only on TxtInvoiceType, so it also runs
            ' when Text23 names another report.
            If TxtInvoiceType.Text.ToUpper = "SALE" Or TxtInvoiceType.Text.ToUpper = "TOUT" Or TxtInvoiceType.Text.ToUpper = "MONEY RECIEPT" Then
                If eventArgs.shift = 0 Then
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        If Val(dg.get_TextMatrix(dg.Row, 8)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.set_TextMatrix(dg.Row, 8, 1)
                        End If
                    Next
                Else
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 8, 0)
                    Next
                End If
            End If
            ' EMI ALERT rows keep their flag in column 14 rather than column 8.
            If TxtInvoiceType.Text.ToUpper = "EMI ALERT" Then
                If eventArgs.shift = 0 Then
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        If Val(dg.get_TextMatrix(dg.Row, 14)) = 0 Then
                            dg.CellPicture = Image7.Image
                            dg.CellPictureAlignment = 4
                            dg.set_TextMatrix(dg.Row, 14, 1)
                        End If
                    Next
                Else
                    For aLoop = 1 To dg.Rows - 1
                        dg.Col = 0
                        dg.Row = aLoop
                        dg.CellPicture = Image6.Image
                        dg.CellPictureAlignment = 4
                        dg.set_TextMatrix(dg.Row, 14, 0)
                    Next
                End If
            End If
        End If

        aLoop = Nothing
    End Sub
End Class
