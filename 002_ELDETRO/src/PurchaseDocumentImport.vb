' Runs the invoice-document import from file selection to form population. The flow is: pick one
' file, check it with PurchaseDocumentValidator, create a configured Brilelio client, then await
' extraction while a progress window is shown and the owner form is disabled. The response status
' is then dispatched: completed data is imported straight away, needs_review data is imported only
' after the user confirms, and needs_setup only shows a notice. Import goes through
' PurchaseDocumentDataAdapter and then PurchaseJsonImport. Every failure ends in a message box
' instead of an exception.
Imports System.Windows.Forms
Imports Newtonsoft.Json.Linq

Public Module PurchaseDocumentImport
    Public Async Function SelectInvoiceDocumentAsync(ByVal owner As Form) As Task
        Using dialog As New OpenFileDialog()
            dialog.Title = "Select Invoice PDF or Image"
            dialog.Filter = PurchaseDocumentValidator.DocumentFilter
            dialog.CheckFileExists = True
            dialog.CheckPathExists = True
            dialog.Multiselect = False
            dialog.RestoreDirectory = True
            ' Closing or cancelling the file dialog ends the import silently.
            If dialog.ShowDialog(owner) <> DialogResult.OK Then Return

            ' The validator returns an empty string on success, so any non-empty text is a reason
            ' to stop.
            Dim validationError As String = PurchaseDocumentValidator.ValidateInvoiceDocument(dialog.FileName)
            If validationError.Length > 0 Then
                MessageBox.Show(owner, validationError, "Import Purchase Invoice", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End If

            Dim client As BrilelioPurchaseInvoiceApiClient
            Try
                ' If configuration fails, the exception's message is shown as a warning and
                ' nothing is uploaded.
                client = BrilelioPurchaseInvoiceApiClient.CreateConfigured()
            Catch ex As Exception
                MessageBox.Show(owner, ex.Message, "Brilelio Document Intelligence", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return
            End Try

            Dim progress As New FrmPurchaseDocumentProgress(dialog.FileName)
            Dim response As BrilelioPurchaseInvoiceApiResponse = Nothing
            ' The owner is disabled before the progress window appears, so the form cannot be used
            ' while the request is awaited.
            owner.Enabled = False
            progress.Show(owner)
            progress.BringToFront()

            Try
                response = Await client.ExtractAsync(dialog.FileName, progress.CancellationToken)
            Catch ex As OperationCanceledException
                ' A cancellation that the progress window's token did not request is treated as a
                ' timeout and reported as such.
                If progress.CancellationToken.IsCancellationRequested Then
                    MessageBox.Show(owner, "Document processing was cancelled.", "Import Purchase Invoice", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(owner, "Document processing timed out. Please retry.", "Import Purchase Invoice", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                Return
            Catch ex As Exception
                MessageBox.Show(owner, "The document could not be processed." & vbCrLf & vbCrLf & ex.Message, "Brilelio Document Intelligence", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            Finally
                progress.Finish()
                progress.Dispose()
                owner.Enabled = True
                owner.Activate()
            End Try

            ' Reached only when ExtractAsync finished without throwing but returned Nothing.
            If response Is Nothing Then
                MessageBox.Show(owner, "Brilelio Document Intelligence returned no response.", "Import Purchase Invoice", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return
            End If

            ' An error response is reported before its status is inspected.
            If response.IsError Then
                ShowApiError(owner, response)
                Return
            End If

            ' Any status other than the three listed, including an empty one, is reported as an
            ' incomplete response.
            Select Case response.Status
                Case "completed"
                    ImportResponseData(owner, response)
                Case "needs_review"
                    ' For "completed", the same data check happens inside ImportResponseData.
                    If response.Data Is Nothing Then
                        ShowInvalidResponse(owner, response.RequestId)
                        Return
                    End If

                    Dim answer As DialogResult = MessageBox.Show(owner, "The document was read, but some values need review." & vbCrLf & vbCrLf & BuildIssuesText(response.Issues) & vbCrLf & vbCrLf & "Load the available data into Purchase Entry for manual review?", "Review Extracted Invoice", MessageBoxButtons.YesNo, MessageBoxIcon.Warning)
                    If answer = DialogResult.Yes Then ImportResponseData(owner, response)
                Case "needs_setup"
                    MessageBox.Show(owner, "This document format does not have a published template yet." & vbCrLf & vbCrLf & "It has been added to Brilelio Document Intelligence for administrator setup." & RequestIdText(response.RequestId), "Document Format Needs Setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Case Else
                    ShowInvalidResponse(owner, response.RequestId)
            End Select
        End Using
    End Function

    ''' <summary>
    ''' Uses the current purchase type from the owner form as the adapter's default, then hands the
    ''' adapted object to PurchaseJsonImport for the same form.
    ''' </summary>
    Private Sub ImportResponseData(ByVal owner As Form, ByVal response As BrilelioPurchaseInvoiceApiResponse)
        If response.Data Is Nothing Then
            ShowInvalidResponse(owner, response.RequestId)
            Return
        End If

        ' Late binding through Object lets Combo9 be read without a compile-time form type. If the
        ' owner has no such member or reading it fails, purchaseType stays empty, so the adapter
        ' keeps whatever purchaseType the data already holds.
        Dim form As Object = owner
        Dim purchaseType As String = ""

        Try
            purchaseType = Convert.ToString(form.Combo9.Text)
        Catch
        End Try

        Dim dorlelioData As JObject = PurchaseDocumentDataAdapter.PrepareForDorlelio(response.Data, purchaseType)
        PurchaseJsonImport.ImportFromJsonObject(form, dorlelioData)
    End Sub

    ''' <summary>
    ''' Shows the service's own error text, or a generic rejection message when that text is blank,
    ''' followed by the request ID if there is one.
    ''' </summary>
    Private Sub ShowApiError(ByVal owner As Form, ByVal response As BrilelioPurchaseInvoiceApiResponse)
        Dim errorMessage As String = response.ErrorMessage
        If String.IsNullOrWhiteSpace(errorMessage) Then
            errorMessage = "The document service rejected the request."
        End If

        MessageBox.Show(owner, errorMessage & RequestIdText(response.RequestId), "Brilelio Document Intelligence", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    Private Sub ShowInvalidResponse(ByVal owner As Form, ByVal requestId As String)
        MessageBox.Show(owner, "The document service returned an incomplete response." & RequestIdText(requestId), "Brilelio Document Intelligence", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' Shows at most six issues. Blank messages are skipped but still count toward the six. For
    ''' example, 9 issues give up to six lines plus "- 3 more issue(s)".
    ''' </summary>
    Private Function BuildIssuesText(ByVal issues As List(Of BrilelioPurchaseInvoiceApiIssue)) As String
        ' With no issues, a generic review prompt is returned, so the dialog never shows an empty
        ' section.
        If issues Is Nothing OrElse issues.Count = 0 Then Return "Review the extracted values before continuing."

        Dim builder As New List(Of String)
        Dim maxIssues As Integer = Math.Min(issues.Count, 6)
        For count As Integer = 0 To maxIssues - 1
            If Not String.IsNullOrWhiteSpace(issues(count).Message) Then
                builder.Add("- " & issues(count).Message)
            End If
        Next

        If issues.Count > maxIssues Then
            builder.Add("- " & (issues.Count - maxIssues).ToString() & " more issue(s)")
        End If

        Return String.Join(vbCrLf, builder.ToArray())
    End Function

    ''' <summary>
    ''' The leading blank line lets callers append the result directly to a message; a blank ID adds
    ''' nothing.
    ''' </summary>
    Private Function RequestIdText(ByVal requestId As String) As String
        If String.IsNullOrWhiteSpace(requestId) Then Return ""
        Return vbCrLf & vbCrLf & "Request ID: " & requestId
    End Function
End Module
