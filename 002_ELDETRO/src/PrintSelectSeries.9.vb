' Handles export actions on the print selection form: opening the output folder and recent export
' files, building a WhatsApp share link with a mobile number suggested from the last exported sale
' invoices, showing or hiding filter panels for each export mode, writing checked grid rows to CSV
' through clsPmsToTallyExport, and checking E-Invoice prerequisites. Grid rows are picked by the
' checkbox in column 0 and identified by the value in column 2, and both CSVFunction and
' ValidateSelectedEInvoiceIdentifiers read them that way. A suggested mobile number goes from the
' sale and party tables through NormalizeWhatsAppMobile to a 10-digit string that either URL
' builder appends after "91".
Imports System.IO
Imports ADOX
Partial Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    Private Sub btnOpenOutputFolder_Click(sender As Object, e As EventArgs) Handles btnOpenOutputFolder.Click
        OpenCurrentOutputFolder()
    End Sub
    ''' <summary>
    ''' Also wired to a double-click on the recent-files combo. A blank selection or a file that no
    ''' longer exists is ignored silently, and a failure to launch the associated program is shown
    ''' as a message instead of being thrown.
    ''' </summary>
    Private Sub btnOpenExportFile_Click(sender As Object, e As EventArgs) Handles btnOpenExportFile.Click, cmbRecentExportFile.DoubleClick
        Dim selectedFile As String = SelectedExportFile()
        If selectedFile = String.Empty OrElse Not File.Exists(selectedFile) Then
            Return
        End If

        Try
            Process.Start(selectedFile)
        Catch ex As Exception
            MessageBox.Show("Unable to open the selected export file." & vbCrLf & ex.Message, "Multi Tasking Utility", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub cmbRecentExportFile_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cmbRecentExportFile.SelectedIndexChanged
        ' Shows the full path as a tooltip, because the combo lists only the names that
        ' LatestExportFiles later joins to the output folder.
        ToolTip1.SetToolTip(cmbRecentExportFile, SelectedExportFile())
    End Sub

    ''' <summary>
    ''' Joins each combo entry to the current output folder and keeps only paths that exist on disk,
    ''' in combo order. Entries whose files were deleted are skipped, so the list can be shorter
    ''' than the combo or empty.
    ''' </summary>
    Private Function LatestExportFiles() As List(Of String)
        Dim filePaths As New List(Of String)()
        For Each item In cmbRecentExportFile.Items
            Dim filePath As String = Path.Combine(CurrentOutputFolder(), Convert.ToString(item))
            If File.Exists(filePath) Then
                filePaths.Add(filePath)
            End If
        Next
        Return filePaths
    End Function
    ''' <summary>
    ''' Reduces any text to its last 10 digits. For example "+1 (234) 567-8901" gives the digits
    ''' 12345678901 (11), the leading 1 is dropped, and the result is "2345678901". Fewer than 10
    ''' digits, null or empty input gives an empty string, so the caller can treat that as "no
    ''' number".
    ''' </summary>
    Private Function NormalizeWhatsAppMobile(value As String) As String
        If String.IsNullOrEmpty(value) Then
            Return String.Empty
        End If

        Try
            Dim digits As New System.Text.StringBuilder()
            For Each ch As Char In value
                If ch >= "0"c AndAlso ch <= "9"c Then
                    digits.Append(ch)
                End If
            Next

            If digits.Length < 10 Then
                Return String.Empty
            End If
            If digits.Length > 10 Then
                ' Removes from the front, so country or trunk prefixes are dropped and the
                ' subscriber digits are kept.
                digits.Remove(0, digits.Length - 10)
            End If

            Return digits.ToString()
        Catch
            Return String.Empty
        End Try
    End Function

    Private Function SuggestedWhatsAppMobile() As String
        ' A number is suggested only for SALE exports that recorded invoice numbers. Every other
        ' case leaves the number to the user.
        If lastExportInvoiceNumbers.Count = 0 OrElse cmb_PrintType.Text.Trim().ToUpperInvariant() <> "SALE" Then
            Return String.Empty
        End If

        Try
            Dim invoiceSqlList As New List(Of String)()
            For Each invoiceNo In lastExportInvoiceNumbers
                ' Each invoice number becomes a quoted SQL literal, with embedded apostrophes
                ' doubled so that a value like O'1 stays one literal inside the IN list.
                invoiceSqlList.Add("'" & invoiceNo.Replace("'", "''") & "'")
            Next

            ' The sale row's own phone1 is preferred, and the party master phone is used only when
            ' the sale's is null or empty. The LEFT JOIN keeps sales that have no matching party.
            Dim sqlQuery As String = "SELECT DISTINCT " &
                "IIF((sale.phone1 Is Null Or sale.phone1=''),party.phone1,sale.phone1) AS Mobile " &
                "FROM sale LEFT JOIN party ON sale.pcode=party.pcode " &
                "WHERE sale.invno IN (" & String.Join(",", invoiceSqlList.ToArray()) & ")"
            Dim dt As DataTable = pmsFillDataTable(sqlQuery, pms.ADOStrcnn)
            Dim numbers As New List(Of String)()

            For Each dtRow As DataRow In dt.Rows
                Dim normalized As String = NormalizeWhatsAppMobile(Convert.ToString(dtRow("Mobile")))
                ' Numbers are compared after normalization, so two differently formatted copies of
                ' the same number count as one.
                If normalized <> String.Empty AndAlso Not numbers.Contains(normalized) Then
                    numbers.Add(normalized)
                End If
            Next

            ' A number is suggested only when all the invoices resolve to exactly one distinct
            ' number. With zero numbers, several numbers or a query error, the result is empty.
            If numbers.Count = 1 Then
                Return numbers(0)
            End If
        Catch
        End Try

        Return String.Empty
    End Function

    ''' <summary>
    ''' Opens the whatsapp: protocol through the shell. It returns False instead of throwing when
    ''' nothing can handle the protocol, so a caller can try another route such as OpenWhatsAppWeb.
    ''' </summary>
    Private Function TryOpenWhatsAppDesktop(mobileNumber As String) As Boolean
        Try
            Dim whatsAppUrl As String =
                "whatsapp://send?text=" & Uri.EscapeDataString("Please find the attached export file(s).")
            If mobileNumber <> String.Empty Then
                ' The normalized 10-digit number is sent with "91" put in front of it. An empty
                ' number leaves the phone parameter off, so only the message text is filled in.
                whatsAppUrl &= "&phone=91" & mobileNumber
            End If

            Process.Start(New ProcessStartInfo(whatsAppUrl) With {
                .UseShellExecute = True
            })

            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Builds the same text and phone parameters as TryOpenWhatsAppDesktop but for the browser. It
    ''' has no error handling, so a launch failure reaches the caller.
    ''' </summary>
    Private Sub OpenWhatsAppWeb(mobileNumber As String)
        Dim whatsAppUrl As String =
            "https://web.whatsapp.com/send?text=" & Uri.EscapeDataString("Please find the attached export file(s).")
        If mobileNumber <> String.Empty Then
            whatsAppUrl &= "&phone=91" & mobileNumber
        End If

        Process.Start(New ProcessStartInfo(whatsAppUrl) With {
            .UseShellExecute = True
        })
    End Sub
    ''' <summary>
    ''' Set while the handler below rewrites the text box, so the TextChanged event that the rewrite
    ''' raises returns at once and does not run the handler again.
    ''' </summary>
    Dim hj As Boolean
    ''' <summary>
    ''' Keeps only digits as the user types and keeps the last 10, so "98-76" becomes "9876". The
    ''' caret is moved to the end after each rewrite.
    ''' </summary>
    Private Sub txtWhatsAppExportNo_TextChanged(sender As Object, e As EventArgs) Handles txtWhatsAppExportNo.TextChanged
        If hj = True Then
            Exit Sub
        End If
        Try
            Dim val As String = Convert.ToString(txtWhatsAppExportNo.Text)
            Dim digits As New System.Text.StringBuilder()
            For Each ch As Char In val
                If ch >= "0"c AndAlso ch <= "9"c Then
                    digits.Append(ch)
                End If
            Next
            If digits.Length > 10 Then
                digits.Remove(0, digits.Length - 10)
            End If

            Dim normalized As String = digits.ToString()
            If normalized <> val Then
                hj = True
                Try
                    txtWhatsAppExportNo.Text = normalized
                    txtWhatsAppExportNo.SelectionStart = normalized.Length
                Finally
                    ' Reset in Finally so that an error while assigning the text cannot leave the
                    ' guard set and turn off the filtering.
                    hj = False
                End Try
            End If
            If txtWhatsAppExportNo.Visible = True Then
                txtWhatsAppExportNo.BackColor = Color.White
            End If
        Catch
            hj = False
        End Try
    End Sub
    Private Sub OutputFolderEntryTypeChanged(sender As Object, e As EventArgs) Handles cmb_PrintType.TextChanged
        RefreshOutputFolderDisplay()
    End Sub
    ''' <summary>
    ''' The panels shown depend only on the CSV radio buttons, and the argument is not read. CSV
    ''' mode hides the party, salesman and headquarters filters and shows the note. The other branch
    ''' also makes pnlBillSeries visible, which the CSV branch leaves as it is.
    ''' </summary>
    Private Sub ExportToTallyPanelHide(ByVal obj As String)
        On Error Resume Next
        Dim CurrentSelectedCustomPrint As String = String.Empty
        If rbCSVFile.Checked = True Or rbCsv.Checked = True Then
            Label13.Visible = False
            pnlParty.Visible = False
            pnlSalesMan.Visible = False
            pnlHeadQtr.Visible = False
            LblNote.Visible = True
        Else
            Label13.Visible = True
            pnlParty.Visible = True
            pnlSalesMan.Visible = True
            pnlHeadQtr.Visible = True
            pnlBillSeries.Visible = True
            LblNote.Visible = False
        End If
    End Sub
    Private Sub EWayPanelHide(ByVal obj As String)
        On Error Resume Next
        Dim CurrentSelectedCustomPrint As String = String.Empty
        ' Removes mnemonic '&' markers and upper-cases the text, so text like "E-&way" compares
        ' equal to "E-WAY".
        CurrentSelectedCustomPrint = obj.Replace("&", "").ToUpper
        If CurrentSelectedCustomPrint = "E-WAY" Then
            Label13.Visible = False
            pnlParty.Visible = False
            pnlSalesMan.Visible = False
            pnlHeadQtr.Visible = False
            pnlBillSeries.Visible = False
        Else
            Label13.Visible = True
            pnlParty.Visible = True
            pnlSalesMan.Visible = True
            pnlHeadQtr.Visible = True
            pnlBillSeries.Visible = True
        End If

    End Sub
    Private Sub EInvPanelHide(ByVal obj As String)
        On Error Resume Next
        Dim CurrentSelectedCustomPrint As String = String.Empty
        ' Compares the same way as EWayPanelHide, stripping '&' and upper-casing before the check
        ' against "E-INV".
        CurrentSelectedCustomPrint = obj.Replace("&", "").ToUpper
        If CurrentSelectedCustomPrint = "E-INV" Then
            Label13.Visible = False
            pnlParty.Visible = False
            pnlSalesMan.Visible = False
            pnlHeadQtr.Visible = False
            pnlBillSeries.Visible = False
        Else
            Label13.Visible = True
            pnlParty.Visible = True
            pnlSalesMan.Visible = True
            pnlHeadQtr.Visible = True
            pnlBillSeries.Visible = True
        End If

    End Sub
    Private Sub CSVFileFunction()

    End Sub
    ''' <summary>
    ''' Only SALE, CREDIT NOTE and DEBIT NOTE need a tax account table. Any other type passes at
    ''' once. When the table check fails, the user is told which table is missing and the result is
    ''' False.
    ''' </summary>
    Private Function EnsureEInvoiceTaxAccountTableExists(invoiceType As String) As Boolean
        Dim taxAccountTable As String = String.Empty
        Select Case invoiceType.ToUpper()
            Case "SALE"
                taxAccountTable = "Sale_TaxAc"
            Case "CREDIT NOTE"
                taxAccountTable = "Credit_TaxAc"
            Case "DEBIT NOTE"
                taxAccountTable = "Debit_TaxAc"
        End Select

        If taxAccountTable = String.Empty Then
            Return True
        End If

        If MR_PMSCheckTable(taxAccountTable, pms.ADOStrcnn, True) Then
            Return True
        End If

        MsgBox("Unable To Generate E-Invoice IRN." & vbCrLf _
        & taxAccountTable & " table was not found." & vbCrLf _
        & "Please Refresh Your Database." & vbCrLf _
        & "GO TO 'F6-> RefreshTaxAccountDatabase.'" & vbCrLf _
        & "And Try Again!", MsgBoxStyle.Information, "E-Invoice")
        Return False
    End Function
    ''' <summary>
    ''' Each of the three print types runs the same loop over all grid rows. A checked row is
    ''' unchecked, its column-2 value is sent to the matching clsPmsToTallyExport method, and cntrow
    ''' counts the rows after which TemRes is positive. On Error Resume Next means a failing
    ''' statement moves on to the next one instead of stopping the export.
    ''' </summary>
    Private Sub CSVFunction()
        On Error Resume Next
        Dim intx As Integer = 0
        Dim chk As Integer = 0
        Dim cntrow As Integer = 0
        Dim ExportedText As String = "SMS"
        Dim VoucherNumber As Integer = 0
        Dim GSTNo As String = String.Empty
        Dim [CObj] As clsPmsToTallyExport = New clsPmsToTallyExport()
        Dim TemRes As Integer = 0
        If cmb_PrintType.Text.ToUpper = "GODOWN TRANSFER" Then

            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0

            tspProg.Maximum = DataGridView1.RowCount
            ' The progress bar maximum is the total row count, not the checked count, so the bar
            ' advances once for every row visited.
            For intx = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(intx).Cells(0).Value = True Then
                    ' Unchecking before the export means rows already handled are not selected
                    ' again if the user runs the export a second time.
                    DataGridView1.Rows(intx).Cells(0).Value = False
                    VoucherNumber = DataGridView1.Rows(intx).Cells(2).Value.ToString
                    If VoucherNumber <> 0 Then
                        TemRes = [CObj].PMS_CreateGodownTransferToCSVFile(VoucherNumber)
                    End If
                    If TemRes > 0 Then cntrow = cntrow + 1

                End If
                tspProg.Value = intx + 1
                ' Percentage of rows visited, formatted with no decimals. With 3 rows, the second
                ' row gives 200/3 = 66.67, which prints as "67% Completed."
                tssProgPer.Text = ((((intx + 1) * 100) / (DataGridView1.RowCount)).ToString("########")) & "% " & "Completed."
                ' Lets the status strip repaint during the loop, because the export runs on the UI
                ' thread.
                Application.DoEvents()
            Next
            If cntrow > 0 Then
                If rbCSVFile.Checked = True Then ExportedText = "Godown Transfer "
            End If

            tssMsg.Text = ""
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True

        ElseIf cmb_PrintType.Text.ToUpper = "PURCHASE ORDER" Then
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0

            tspProg.Maximum = DataGridView1.RowCount
            For intx = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(intx).Cells(0).Value = True Then
                    DataGridView1.Rows(intx).Cells(0).Value = False
                    VoucherNumber = DataGridView1.Rows(intx).Cells(2).Value.ToString
                    If VoucherNumber <> 0 Then
                        TemRes = [CObj].PMS_CreatePurchaseOrderToCSVFile(VoucherNumber)
                    End If
                    If TemRes > 0 Then cntrow = cntrow + 1

                End If
                tspProg.Value = intx + 1
                tssProgPer.Text = ((((intx + 1) * 100) / (DataGridView1.RowCount)).ToString("########")) & "% " & "Completed."
                Application.DoEvents()
            Next
            If cntrow > 0 Then
                If rbCSVFile.Checked = True Then ExportedText = "Purchase Order "
            End If
            tssMsg.Text = ""
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
            tssMsg.Text = ""
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
        ElseIf cmb_PrintType.Text.ToUpper = "SALE" Then
            tssMsg.Text = "Wait... Working..."
            tspProg.Visible = True
            tssProgPer.Visible = True
            tssProgPer.Text = ""
            tspProg.Minimum = 0

            tspProg.Maximum = DataGridView1.RowCount
            For intx = 0 To DataGridView1.RowCount - 1
                If DataGridView1.Rows(intx).Cells(0).Value = True Then
                    DataGridView1.Rows(intx).Cells(0).Value = False
                    ' Sale rows pass the column-2 text on as a string and skip blank values. The
                    ' other two types convert it to an Integer voucher number and skip 0.
                    GSTNo = DataGridView1.Rows(intx).Cells(2).Value
                    If GSTNo <> "" Then
                        TemRes = [CObj].PMS_CreateSaleToCSVFile(GSTNo)
                    End If
                    If TemRes > 0 Then cntrow = cntrow + 1

                End If
                tspProg.Value = intx + 1
                tssProgPer.Text = ((((intx + 1) * 100) / (DataGridView1.RowCount)).ToString("########")) & "% " & "Completed."
                Application.DoEvents()
            Next
            If cntrow > 0 Then
                If rbCSVFile.Checked = True Then ExportedText = "Sale "
            End If
            tssMsg.Text = ""
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True
            tssMsg.Text = ""
            tspProg.Visible = False
            tssProgPer.Text = ""
            tssProgPer.Visible = False
            DataGridView1.Columns(0).Visible = True

        End If

    End Sub
    ''' <summary>
    ''' Returns True with no message for any type other than SALE, CREDIT NOTE or DEBIT NOTE. For
    ''' those three, it collects every problem in the checked rows and in the matching party
    ''' records, and it returns False with a message that lists them.
    ''' </summary>
    Private Function ValidateSelectedEInvoiceIdentifiers(transactionType As String, ByRef validationMessage As String) As Boolean
        Dim tableName As String = ""
        Dim invoiceColumnName As String = ""
        Select Case transactionType.Trim().ToUpperInvariant()
            Case "SALE"
                tableName = "Sale"
                invoiceColumnName = "InvNo"
            Case "CREDIT NOTE"
                tableName = "Credit"
                invoiceColumnName = "CreditNo"
            Case "DEBIT NOTE"
                tableName = "Debit"
                ' Debit notes are looked up by a column named CreditNo, the same as credit notes.
                invoiceColumnName = "CreditNo"
            Case Else
                Return True
        End Select

        Dim invoiceNumbers As New List(Of String)()
        Dim issues As New List(Of String)()
        For intx As Integer = 0 To DataGridView1.RowCount - 1
            If DataGridView1.Rows(intx).Cells(0).Value = True Then
                Dim originalInvoiceNumber As String = Convert.ToString(DataGridView1.Rows(intx).Cells(2).Value)
                Dim invoiceNumber As String = originalInvoiceNumber.Trim()
                ' Blank numbers are reported and kept out of the database lookup.
                If invoiceNumber = "" Then
                    issues.Add("Invoice number is blank.")
                    Continue For
                End If

                invoiceNumbers.Add(invoiceNumber)
                ' Flags values that had leading or trailing spaces, and values that do not match
                ' the pattern. The pattern needs a letter or digit first, then up to 15 more
                ' letters, digits, '/' or '-', so "INV/24-001" passes and "A 1" fails.
                If originalInvoiceNumber <> invoiceNumber OrElse Not System.Text.RegularExpressions.Regex.IsMatch(invoiceNumber, "^[A-Za-z0-9][A-Za-z0-9/-]{0,15}$") Then
                    issues.Add("Invoice " & invoiceNumber & " | Field: Invoice Number | Use 1-16 characters: letters, numbers, '/' or '-' only; spaces are not allowed.")
                End If
            End If
        Next

        Try
            Using con As New OleDb.OleDbConnection(pms.ADOStrcnn)
                con.Open()
                ' One parameterized query is reused for each invoice. OleDb binds the ?
                ' placeholder by position, so the parameter name has no effect.
                Dim sql As String = "SELECT TOP 1 P.[PName] AS PartyName, P.[Phone1] AS PhoneNumber " &
                    "FROM [" & tableName & "] AS T LEFT JOIN [Party] AS P ON T.[PCode] = P.[PCode] WHERE T.[" & invoiceColumnName & "] = ?"

                For Each invoiceNumber In invoiceNumbers
                    Using cmd As New OleDb.OleDbCommand(sql, con)
                        cmd.Parameters.Add("@InvoiceNo", OleDb.OleDbType.VarWChar, 50).Value = invoiceNumber
                        Using drd As OleDb.OleDbDataReader = cmd.ExecuteReader()
                            If Not drd.Read() Then
                                issues.Add("Invoice " & invoiceNumber & " | Invoice record or party details could not be found.")
                                Continue For
                            End If

                            Dim partyName As String = If(drd.IsDBNull(0), "", Convert.ToString(drd.GetValue(0)).Trim())
                            Dim phoneNumber As String = If(drd.IsDBNull(1), "", Convert.ToString(drd.GetValue(1)))
                            ' An empty phone is accepted. A phone that is present must be 6 to 12
                            ' digits only, so "+91 12345" is flagged.
                            If phoneNumber <> "" AndAlso Not System.Text.RegularExpressions.Regex.IsMatch(phoneNumber, "^[0-9]{6,12}$") Then
                                issues.Add("Invoice " & invoiceNumber & " | Party: " & If(partyName = "", "(not defined)", partyName) & " | Field: Mobile Number | Current value: '" & phoneNumber & "' | Enter 6-12 digits only; remove spaces, '+', '-', and brackets.")
                            End If
                        End Using
                    End Using
                Next
            End Using
        Catch ex As Exception
            ' Any database error replaces the collected issues with a single message that includes
            ' the exception text.
            validationMessage = "E-Invoice data validation could not be completed." & vbCrLf &
                "Please check the selected invoice number and party mobile number." & vbCrLf &
                "Reason: " & ex.Message
            Return False
        End Try

        If issues.Count = 0 Then
            Return True
        End If

        Dim msgBuilder As New System.Text.StringBuilder()
        msgBuilder.AppendLine("E-Invoice cannot be generated because some invoice data is invalid:")
        msgBuilder.AppendLine()
        ' At most 12 issues are listed. With 15 issues, the message shows items 1 to 12 and then
        ' "...and 3 more issue(s)."
        Dim maxShown As Integer = Math.Min(issues.Count, 12)
        For i As Integer = 0 To maxShown - 1
            msgBuilder.AppendLine((i + 1).ToString() & ". " & issues(i))
        Next
        If issues.Count > maxShown Then
            msgBuilder.AppendLine("...and " & (issues.Count - maxShown).ToString() & " more issue(s).")
        End If
        msgBuilder.AppendLine()
        msgBuilder.Append("Correct the listed values in the invoice/party master, then try E-Invoice again.")
        validationMessage = msgBuilder.ToString()
        Return False
    End Function

End Class
