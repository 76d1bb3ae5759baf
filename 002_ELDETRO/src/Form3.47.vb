' Drives an external floating sale-report process from the sale form by turning the form's current
' party, product, invoice and item values into command-line argument strings and passing them to
' TriggerFlotingReportCommand. LaunchFlotingReport picks an event from the field that changed,
' builds a snapshot of form and database values, and stops when that snapshot holds no non-zero
' party or product value. CloseFlotingReport turns auto mode off, saves that setting, marks the
' button busy and sends close commands to copies A and B only when the process is running. The
' same form also handles numbered quick actions and looks up party credit figures for the
' snapshot.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop.Access.Dao
Imports System.Data.OleDb
Imports System.Reflection
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the close steps in a fixed order: cancel pending report events, record whether the
    ''' process is running, reset the button and auto-mode state, then send close commands only if
    ''' the process was found running. Any exception is logged and not rethrown.
    ''' </summary>
    Private Sub CloseFlotingReport()
        Try
            GlobalErrorHandler.LogMessage("CloseFlotingReport called.", "CloseFlotingReport", "pmsdistribution.vb")
            ' Pending report events are cancelled before any state changes, so nothing queued
            ' earlier is sent after this point.
            CancelPendingFlotingReportEvents()

            ' The running check is taken once, before the state changes below, and that result
            ' alone decides which branch runs at the end.
            Dim reportRunning As Boolean = IsFlotingReportProcessRunningForThisInstall()
            ' Each button action gets a new sequence number, and the captured value goes to
            ' ScheduleFlotingReportButtonReenable so that this re-enable request is tied to this
            ' close.
            flotingReportButtonActionSeq += 1
            Dim actionSeq As Integer = flotingReportButtonActionSeq
            flotingReportOpenedByButton = False
            flotingReportAutoEnabled = False
            ' The syncing flag is raised only while the menu item's Checked state is set to match
            ' the new auto setting, and it is lowered straight afterwards.
            flotingReportAutoSyncing = True
            WriteFlotingReportAutoEnabled(False)
            ' Checked is written only when it differs from the flag, so the menu item is not set
            ' to a value it already has.
            If flotingReportAutoMenuItem IsNot Nothing AndAlso flotingReportAutoMenuItem.Checked <> flotingReportAutoEnabled Then
                flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
            End If
            flotingReportAutoSyncing = False
            StopFlotingReportOpenStateMonitor()
            SetFlotingReportButtonBusy(True, "Closing...")

            ' If no process is running, no close command is sent and the button is scheduled to
            ' re-enable after 500 ms.
            If Not reportRunning Then
                ScheduleFlotingReportButtonReenable(actionSeq, 500)
                GlobalErrorHandler.LogMessage("CloseFlotingReport skipped command: no running process.", "CloseFlotingReport", "pmsdistribution.vb")
                Exit Sub
            End If

            ' A delay of -1 is passed here instead of 500, on the path where close commands are
            ' actually sent.
            ScheduleFlotingReportButtonReenable(actionSeq, -1)
            ' Both copies A and B are told to close, although LaunchFlotingReport only ever
            ' addresses copy A.
            TriggerFlotingReportCloseCommand("A")
            TriggerFlotingReportCloseCommand("B")
        Catch flotingReportEx As Exception
            LogFlotingReportException("CloseFlotingReport", flotingReportEx)
        End Try
    End Sub

    ''' <summary>
    ''' Brings the form to the front and then dispatches a numeric quick-action code. 1 opens
    ''' payment entry, 2 opens party age-out, 3 opens the party ledger, 4 clicks express print, 5
    ''' focuses and clicks Command3, and 6 opens WhatsApp. Any other code is only logged.
    ''' </summary>
    Private Sub HandleFlotingReportQuickAction(ByVal actionCode As Integer)
        Try
            Activate()
            GlobalErrorHandler.LogMessage("HandleFlotingReportQuickAction called action=" & actionCode.ToString(), "HandleFlotingReportQuickAction", "pmsdistribution.vb")
            Select Case actionCode
                Case 1
                    OpenFlotingReportPaymentEntry()
                Case 2
                    ' TempCtrl is pointed at TextParty before each shared routine that is called
                    ' with Me.
                    TempCtrl = TextParty
                    Call AgeOutPartyForWhole(Me)
                Case 3
                    TempCtrl = TextParty
                    Call PartyLedgerDistribution(Me)
                Case 4
                    btnExpressPrint.PerformClick()
                Case 6
                    OpenFlotingReportWhatsApp()
                Case 5
                    ' Focus moves to Command3 before its click is performed, so the previously
                    ' focused control gets its Leave and Validating events first.
                    Command3.Focus()
                    Command3.PerformClick()
                Case Else
                    GlobalErrorHandler.LogMessage("HandleFlotingReportQuickAction unsupported action=" & actionCode.ToString(), "HandleFlotingReportQuickAction", "pmsdistribution.vb")
            End Select
        Catch flotingReportEx As Exception
            LogFlotingReportException("HandleFlotingReportQuickAction", flotingReportEx)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the payment adjustment dialog only when mytable328 exists and its showcurrencybox
    ''' value is above zero. The invoice number comes from Text5 and the amount from Text14.
    ''' </summary>
    Private Sub OpenFlotingReportPaymentEntry()
        Try
            GlobalErrorHandler.LogMessage("OpenFlotingReportPaymentEntry triggered", "OpenFlotingReportPaymentEntry", "pmsdistribution.vb")
            If mytable328 Is Nothing OrElse mytable328.Fields("showcurrencybox").Value <= 0 Then Exit Sub

            Dim paymentAdjustmentDialog As New SK_ModInvAmnt
            Dim saleInvoiceNoticeAdjustment As Double
            ' Val reads the leading number from the text, so an amount of "abc" becomes 0 and
            ' "12.5x" becomes 12.5. The accept flag is True only while Command2's caption is
            ' "&Accept".
            saleInvoiceNoticeAdjustment = paymentAdjustmentDialog.pmsShowCurrencyBox(G_Con, Trim(Text5.Text), Val(Text14.Text), mytable328.Fields("showCurrencyBox").Value, "SALE", saleInvoiceNoticeAdjustment, Val(txtPcode.Text), txtMobileNo.Text, IIf(Command2.Text = "&Accept", True, False), 0, 0, "", False)
        Catch flotingReportEx As Exception
            LogFlotingReportException("OpenFlotingReportPaymentEntry", flotingReportEx)
        End Try
    End Sub

    ''' <summary>
    ''' Removes every non-digit from the party mobile number and sends a three-line invoice message
    ''' (invoice number, party name, amount) to that number. If no digits remain, it shows a message
    ''' box and stops.
    ''' </summary>
    Private Sub OpenFlotingReportWhatsApp()
        Try
            GlobalErrorHandler.LogMessage("OpenFlotingReportWhatsApp triggered", "OpenFlotingReportWhatsApp", "pmsdistribution.vb")
            ' For example, "+91 98-765" becomes "9198765".
            Dim mobileDigits As String = GetFlotingReportDigitsOnly(txtMobileNo.Text)
            If mobileDigits.Trim() = "" Then
                GlobalErrorHandler.LogMessage("OpenFlotingReportWhatsApp skipped: mobile missing", "OpenFlotingReportWhatsApp", "pmsdistribution.vb")
                MsgBox("Mobile number is not available for this party.", vbInformation, "PMS Floating Dashboard")
                Exit Sub
            End If

            Dim messageBody As String = "PMS Sale Invoice " & Text5.Text.Trim() & vbCrLf & _
                                        "Party: " & TextParty.Text.Trim() & vbCrLf & _
                                        "Amount: " & Text14.Text.Trim()
            asOpenWhatsappAppOrDownload(mobileDigits, messageBody)
        Catch flotingReportEx As Exception
            LogFlotingReportException("OpenFlotingReportWhatsApp", flotingReportEx)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps only the characters that Char.IsDigit accepts, in their original order. A Nothing
    ''' input makes the loop throw, which is caught, logged and returned as "".
    ''' </summary>
    Private Function GetFlotingReportDigitsOnly(ByVal sourceText As String) As String
        Try
            Dim digitsOnly As String = ""
            For Each characterValue As Char In sourceText
                If Char.IsDigit(characterValue) Then digitsOnly &= characterValue
            Next
            Return digitsOnly
        Catch flotingReportEx As Exception
            LogFlotingReportException("GetFlotingReportDigitsOnly", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' On form load, only the saved auto-enabled flag is read back and the opened-by-button flag is
    ''' reset. Nothing is launched here.
    ''' </summary>
    Private Sub TriggerFlotingReportOnFormLoad()
        Try
            GlobalErrorHandler.LogMessage("TriggerFlotingReportOnFormLoad called", "TriggerFlotingReportOnFormLoad", "pmsdistribution.vb")
            flotingReportAutoEnabled = ReadFlotingReportAutoEnabled()
            flotingReportOpenedByButton = False
        Catch flotingReportEx As Exception
            LogFlotingReportException("TriggerFlotingReportOnFormLoad", flotingReportEx)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the sale arguments for the changed field. If they are empty, nothing is sent.
    ''' Otherwise it appends this form's window handle and the transaction type, prefixes the copy A
    ''' sale-summary view, and sends the result.
    ''' </summary>
    Private Sub LaunchFlotingReport(Optional ByVal changedField As String = "", Optional ByVal changedValue As String = "", Optional ByVal forceOpen As Boolean = False)
        Try
            Dim saleCommand As String = BuildFlotingReportSaleCommand(changedField, changedValue)
            GlobalErrorHandler.LogMessage("LaunchFlotingReport called field=" & changedField & " value=" & changedValue & " forceOpen=" & forceOpen.ToString() & " argsLen=" & saleCommand.Trim().Length.ToString(), "LaunchFlotingReport", "pmsdistribution.vb")
            If saleCommand.Trim() = "" Then Exit Sub
            ' The window handle is passed as a 64-bit number in text form, so the value is the
            ' same in 32-bit and 64-bit processes.
            saleCommand &= " --owner-hwnd " & QuoteCommandArgument(Me.Handle.ToInt64().ToString())
            saleCommand &= " --transaction-type " & QuoteCommandArgument(GetFlotingReportTransactionType())

            ' The last argument is True only for the "load" and "manual" triggers or a blank field
            ' name, which are the cases that build the full startup snapshot.
            TriggerFlotingReportCommand("--copy A --report-view sale-summary" & saleCommand, forceOpen, GetFlotingReportEventKey(changedField), (changedField = "load") OrElse (changedField = "manual") OrElse (changedField.Trim() = ""))
        Catch flotingReportEx As Exception
            LogFlotingReportException("LaunchFlotingReport", flotingReportEx)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when any party or product id or name has non-blank text. Unlike
    ''' HasFlotingReportCommandContext, a value of "0" counts here.
    ''' </summary>
    Private Function HasFlotingReportSaleContext() As Boolean
        Try
            If GetFlotingReportPartyId().Trim() <> "" Then Return True
            If GetFlotingReportControlText(TextParty).Trim() <> "" Then Return True
            If GetFlotingReportProductId().Trim() <> "" Then Return True
            If GetFlotingReportControlText(TextPrd).Trim() <> "" Then Return True
            Return False
        Catch flotingReportEx As Exception
            LogFlotingReportException("HasFlotingReportSaleContext", flotingReportEx)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Maps the name of the changed control to an event and its arguments. A blank, "load" or
    ''' "manual" trigger sends the full snapshot, and "manual" sends it even when it has no party or
    ''' product context. Party and product changes send a narrower set of arguments, invoice and
    ''' item changes send the full snapshot only when it has context, and any other field name
    ''' returns "" so that nothing is sent.
    ''' </summary>
    Private Function BuildFlotingReportSaleCommand(ByVal changedField As String, ByVal changedValue As String) As String
        Try
            Dim normalizedChangedField As String = changedField.Trim()
            Dim normalizedChangedValue As String = changedValue
            ' For example, a blank field on an empty form gives a snapshot with no non-zero party
            ' or product value. This returns "", and LaunchFlotingReport then exits without
            ' sending anything.
            If normalizedChangedField = "" OrElse normalizedChangedField = "load" OrElse normalizedChangedField = "manual" Then
                Dim startupSaleSnapshot As String = BuildFlotingReportSaleSnapshot(True)
                If normalizedChangedField <> "manual" AndAlso Not HasFlotingReportCommandContext(startupSaleSnapshot) Then Return ""
                Dim startupEventKey As String = If(normalizedChangedField = "manual", "manual", "startup")
                Return " --event " & QuoteCommandArgument(startupEventKey) & startupSaleSnapshot
            End If

            Select Case normalizedChangedField
                Case "TextParty", "txtPcode"
                    Dim selectedPartyId As String = ""
                    Dim selectedPartyText As String = ""
                    If TextParty IsNot Nothing Then selectedPartyId = TextParty.AccessibleDescription
                    ' The party id is taken from TextParty.AccessibleDescription and falls back to
                    ' txtPcode.Text, the same rule GetFlotingReportPartyId uses.
                    If selectedPartyId.Trim() = "" AndAlso txtPcode IsNot Nothing Then selectedPartyId = txtPcode.Text
                    If TextParty IsNot Nothing Then selectedPartyText = TextParty.Text
                    ' When both the party id and the party name are blank, a clear_party event is
                    ' sent with only the database folder.
                    If selectedPartyId.Trim() = "" AndAlso selectedPartyText.Trim() = "" Then Return " --event clear_party" & BuildFlotingReportDatabaseCommand()
                    ' party_changed carries only the id and name, not the credit and balance
                    ' fields that BuildFlotingReportPartySnapshot adds.
                    Return " --event party_changed --party-id " & QuoteCommandArgument(selectedPartyId) & BuildFlotingReportDatabaseCommand() & " --sale-field " & QuoteCommandArgument("partyId=" & selectedPartyId) & " --sale-field " & QuoteCommandArgument("partyName=" & selectedPartyText)
                Case "TextPrd"
                    Dim selectedProductId As String = ""
                    Dim selectedProductText As String = ""
                    If TextPrd IsNot Nothing Then selectedProductId = TextPrd.AccessibleDescription
                    If TextPrd IsNot Nothing Then selectedProductText = TextPrd.Text
                    ' clear_product also carries only the database folder.
                    If selectedProductId.Trim() = "" AndAlso selectedProductText.Trim() = "" Then Return " --event clear_product" & BuildFlotingReportDatabaseCommand()
                    ' A product change carries the full party snapshot, which already contains the
                    ' database folder, so that one is not added again.
                    Return " --event product_changed --product-id " & QuoteCommandArgument(selectedProductId) & BuildFlotingReportPartySnapshot() & " --sale-field " & QuoteCommandArgument("productId=" & selectedProductId) & " --sale-field " & QuoteCommandArgument("productName=" & selectedProductText)
                Case "Text5"
                    Dim invoiceSaleSnapshot As String = BuildFlotingReportSaleSnapshot(True)
                    If Not HasFlotingReportCommandContext(invoiceSaleSnapshot) Then Return ""
                    Return " --event invoice_changed" & invoiceSaleSnapshot
                ' All of these item controls send the same item_changed snapshot. Text222 and
                ' Text223 trigger it, but their values are not part of the snapshot.
                Case "Text13", "Text43", "Text8", "Text32", "Text222", "Text223", "Text23", "Text19", "Text45", "Combo10"
                    Return BuildFlotingReportItemFieldCommand()
            End Select

            Return ""
        Catch flotingReportEx As Exception
            LogFlotingReportException("BuildFlotingReportSaleCommand", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Sends an item_changed event with the full snapshot, item fields included, but returns ""
    ''' when the snapshot has no party or product context.
    ''' </summary>
    Private Function BuildFlotingReportItemFieldCommand() As String
        Try
            Dim itemFieldSaleSnapshot As String = BuildFlotingReportSaleSnapshot(True)
            If Not HasFlotingReportCommandContext(itemFieldSaleSnapshot) Then Return ""
            Return " --event item_changed" & itemFieldSaleSnapshot
        Catch flotingReportEx As Exception
            LogFlotingReportException("BuildFlotingReportItemFieldCommand", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Looks for context in the sale-field pairs first and then in the --party-id and --product-id
    ''' options. The result is True if any of them holds a value other than blank, "0" or "0.00".
    ''' </summary>
    Private Function HasFlotingReportCommandContext(ByVal commandText As String) As Boolean
        Try
            If HasNonEmptyFlotingReportSaleField(commandText, "partyId") Then Return True
            If HasNonEmptyFlotingReportSaleField(commandText, "partyName") Then Return True
            If HasNonEmptyFlotingReportSaleField(commandText, "productId") Then Return True
            If HasNonEmptyFlotingReportSaleField(commandText, "productName") Then Return True
            If HasNonEmptyFlotingReportOption(commandText, "--party-id") Then Return True
            If HasNonEmptyFlotingReportOption(commandText, "--product-id") Then Return True
            Return False
        Catch flotingReportEx As Exception
            LogFlotingReportException("HasFlotingReportCommandContext", flotingReportEx)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the first "name=" match, ignoring case, and reads the value up to the next double
    ''' quote, or to the end of the text. For example, in partyId="42" the value 42 gives True,
    ''' while partyId="0", partyId=" 0.00 " and an immediately following quote all give False.
    ''' </summary>
    Private Function HasNonEmptyFlotingReportSaleField(ByVal commandText As String, ByVal fieldName As String) As Boolean
        Try
            Dim fieldToken As String = fieldName & "="
            Dim fieldIndex As Integer = commandText.IndexOf(fieldToken, StringComparison.OrdinalIgnoreCase)
            If fieldIndex < 0 Then Return False
            fieldIndex += fieldToken.Length
            If fieldIndex >= commandText.Length Then Return False
            ' A quote straight after "=" means the value is empty.
            If commandText(fieldIndex) = """"c Then Return False
            Dim closingQuoteIndex As Integer = commandText.IndexOf(""""c, fieldIndex)
            If closingQuoteIndex < 0 Then closingQuoteIndex = commandText.Length
            Dim fieldValue As String = commandText.Substring(fieldIndex, closingQuoteIndex - fieldIndex).Trim()
            If fieldValue = "" OrElse fieldValue = "0" OrElse fieldValue = "0.00" Then Return False
            Return True
        Catch flotingReportEx As Exception
            LogFlotingReportException("HasNonEmptyFlotingReportSaleField", flotingReportEx)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Finds the option name followed by a space and skips any extra spaces. An unquoted value
    ''' returns True at once, without the zero check, so --party-id 0 is True while --party-id "0"
    ''' is False. Empty quotes give False.
    ''' </summary>
    Private Function HasNonEmptyFlotingReportOption(ByVal commandText As String, ByVal optionName As String) As Boolean
        Try
            Dim optionToken As String = optionName & " "
            Dim optionIndex As Integer = commandText.IndexOf(optionToken, StringComparison.OrdinalIgnoreCase)
            If optionIndex < 0 Then Return False
            optionIndex += optionToken.Length
            While optionIndex < commandText.Length AndAlso commandText(optionIndex) = " "c
                optionIndex += 1
            End While
            If optionIndex >= commandText.Length Then Return False
            If commandText(optionIndex) <> """"c Then Return True
            optionIndex += 1
            If optionIndex >= commandText.Length OrElse commandText(optionIndex) = """"c Then Return False
            Dim closingQuoteIndex As Integer = commandText.IndexOf(""""c, optionIndex)
            If closingQuoteIndex < 0 Then closingQuoteIndex = commandText.Length
            Dim optionValue As String = commandText.Substring(optionIndex, closingQuoteIndex - optionIndex).Trim()
            If optionValue = "" OrElse optionValue = "0" OrElse optionValue = "0.00" Then Return False
            Return True
        Catch flotingReportEx As Exception
            LogFlotingReportException("HasNonEmptyFlotingReportOption", flotingReportEx)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The report process is pointed at this application's own folder.
    ''' </summary>
    Private Function BuildFlotingReportDatabaseCommand() As String
        Try
            Return " --database-dir " & QuoteCommandArgument(My.Application.Info.DirectoryPath)
        Catch flotingReportEx As Exception
            LogFlotingReportException("BuildFlotingReportDatabaseCommand", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Starts from the database folder and adds the party's id, name, mobile, state, GSTIN, credit
    ''' limit, credit days, balance and available credit. --party-id is added only when the id is
    ''' non-blank. Each call runs fresh database lookups for the credit values.
    ''' </summary>
    Private Function BuildFlotingReportPartySnapshot() As String
        Try
            Dim saleCommand As String = BuildFlotingReportDatabaseCommand()
            Dim partyId As String = GetFlotingReportPartyId()
            Dim partyName As String = GetFlotingReportControlText(TextParty)
            AppendFlotingReportSaleField(saleCommand, "partyId", partyId)
            AppendFlotingReportSaleField(saleCommand, "partyName", partyName)
            AppendFlotingReportSaleField(saleCommand, "partyMobile", GetFlotingReportControlText(txtMobileNo))
            AppendFlotingReportSaleField(saleCommand, "partyState", GetFlotingReportPartyState())
            AppendFlotingReportSaleField(saleCommand, "partyGSTIN", GetFlotingReportControlText(Label65))
            AppendFlotingReportSaleField(saleCommand, "creditLimit", GetFlotingReportPartyCreditLimit())
            AppendFlotingReportSaleField(saleCommand, "creditDays", GetFlotingReportPartyCreditDays())
            AppendFlotingReportSaleField(saleCommand, "currentBalance", GetFlotingReportPartyCurrentBalance())
            AppendFlotingReportSaleField(saleCommand, "availableCredit", GetFlotingReportPartyAvailableCredit())
            If partyId.Trim() <> "" Then saleCommand &= " --party-id " & QuoteCommandArgument(partyId)
            Return saleCommand
        Catch flotingReportEx As Exception
            LogFlotingReportException("BuildFlotingReportPartySnapshot", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Extends the party snapshot with the product, invoice and last-payment fields, and adds the
    ''' item fields when requested. Every caller in this file passes True.
    ''' </summary>
    Private Function BuildFlotingReportSaleSnapshot(ByVal includeItemFields As Boolean) As String
        Try
            Dim saleCommand As String = BuildFlotingReportPartySnapshot()
            Dim productId As String = GetFlotingReportProductId()
            Dim productName As String = GetFlotingReportControlText(TextPrd)
            Dim invoiceNo As String = GetFlotingReportControlText(Text5)
            AppendFlotingReportSaleField(saleCommand, "productId", productId)
            AppendFlotingReportSaleField(saleCommand, "productName", productName)
            ' Text6 is used for both invoiceDate and lastInvoiceDate.
            AppendFlotingReportSaleField(saleCommand, "invoiceDate", GetFlotingReportControlText(Text6))
            AppendFlotingReportSaleField(saleCommand, "lastInvoiceNo", invoiceNo)
            AppendFlotingReportSaleField(saleCommand, "lastInvoiceDate", GetFlotingReportControlText(Text6))
            AppendFlotingReportSaleField(saleCommand, "lastPaymentDate", GetFlotingReportLastPaymentDate())
            ' --product-id is added only when the id is non-blank, but --invoice-no is always
            ' added, even when empty.
            If productId.Trim() <> "" Then saleCommand &= " --product-id " & QuoteCommandArgument(productId)
            saleCommand &= " --invoice-no " & QuoteCommandArgument(invoiceNo)

            If includeItemFields Then
                AppendFlotingReportSaleField(saleCommand, "batch", GetFlotingReportControlText(Text13))
                AppendFlotingReportSaleField(saleCommand, "mrp", GetFlotingReportControlText(Text43))
                AppendFlotingReportSaleField(saleCommand, "quantity", GetFlotingReportControlText(Text23))
                AppendFlotingReportSaleField(saleCommand, "freeQuantity", GetFlotingReportControlText(Text19))
                AppendFlotingReportSaleField(saleCommand, "replacementQuantity", GetFlotingReportControlText(Text45))
                AppendFlotingReportSaleField(saleCommand, "rate", GetFlotingReportControlText(Text8))
                AppendFlotingReportSaleField(saleCommand, "discount", GetFlotingReportControlText(Text32))
                AppendFlotingReportSaleField(saleCommand, "tax", GetFlotingReportControlText(Combo10))
            End If

            Return saleCommand
        Catch flotingReportEx As Exception
            LogFlotingReportException("BuildFlotingReportSaleSnapshot", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Prefers the id held in TextParty.AccessibleDescription and falls back to the code typed in
    ''' txtPcode. The result may be blank or non-numeric.
    ''' </summary>
    Private Function GetFlotingReportPartyId() As String
        Try
            Dim selectedPartyId As String = ""
            If TextParty IsNot Nothing Then selectedPartyId = TextParty.AccessibleDescription
            If selectedPartyId.Trim() = "" AndAlso txtPcode IsNot Nothing Then selectedPartyId = txtPcode.Text
            Return selectedPartyId
        Catch flotingReportEx As Exception
            LogFlotingReportException("GetFlotingReportPartyId", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' The product id comes only from TextPrd.AccessibleDescription, with no fallback control.
    ''' </summary>
    Private Function GetFlotingReportProductId() As String
        Try
            If TextPrd Is Nothing Then Return ""
            Return TextPrd.AccessibleDescription
        Catch flotingReportEx As Exception
            LogFlotingReportException("GetFlotingReportProductId", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Uses txtCommon(4) when it has text and otherwise uses Text3.
    ''' </summary>
    Private Function GetFlotingReportPartyState() As String
        Try
            Dim stateFromCommon As String = GetFlotingReportControlText(txtCommon(4))
            If stateFromCommon.Trim() <> "" Then Return stateFromCommon
            Return GetFlotingReportControlText(Me.Text3)
        Catch flotingReportEx As Exception
            LogFlotingReportException("GetFlotingReportPartyState", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Returns "" without querying when the party id is not a positive whole number. Only the
    ''' parsed Long is placed into the SQL, so the query holds digits only.
    ''' </summary>
    Private Function GetFlotingReportPartyCreditLimit() As String
        Try
            Dim partyId As Long = 0
            If Long.TryParse(GetFlotingReportPartyId(), partyId) = False OrElse partyId <= 0 Then Return ""
            Dim creditRecordset As Recordset = pms.Db.OpenRecordset("select creditlimit from party where pcode =" & partyId.ToString, RecordsetTypeEnum.dbOpenDynaset, Missing.Value, Missing.Value)
            Try
                If creditRecordset IsNot Nothing AndAlso creditRecordset.RecordCount > 0 Then Return Convert.ToString(creditRecordset.Fields("creditlimit").Value)
            Finally
                If creditRecordset IsNot Nothing Then creditRecordset.Close()
            End Try
            Return ""
        Catch flotingReportEx As Exception
            LogFlotingReportException("GetFlotingReportPartyCreditLimit", flotingReportEx)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Reads the base credit days from the party table, then, when a bill series is chosen in
    ''' Combo17, overrides them with the series-specific value from partycreditdetail if one exists.
    ''' For example, party 42 with 30 base days and a matching series row of 45 returns "45". With
    ''' no row for that series, it returns "30".
    ''' </summary>
    Private Function GetFlotingReportPartyCreditDays() As String
        Try
            Dim partyId As Long = 0
            If Long.TryParse(GetFlotingReportPartyId(), partyId) = False OrElse partyId <= 0 Then Return ""
            Dim creditDaysText As String = ""
            Dim creditRecordset As Recordset = pms.Db.OpenRecordset("select creditdays from party where pcode =" & partyId.ToString, RecordsetTypeEnum.dbOpenDynaset, Missing.Value, Missing.Value)
            Try
                If creditRecordset IsNot Nothing AndAlso creditRecordset.RecordCount > 0 Then creditDaysText = Convert.ToString(creditRecordset.Fields("creditdays").Value)
            Finally
                If creditRecordset IsNot Nothing Then creditRecordset.Close()
            End Try
            If Combo17 IsNot Nothing AndAlso Combo17.Text.Trim().Length > 0 Then
                Dim serialName As String = Combo17.Text.Trim()
                ' Single quotes in the series name are doubled so the name stays inside its SQL
                ' string literal.
                Dim sql As String = "SELECT partycreditdetail.Creditdays FROM partycreditdetail WHERE seriesno IN (SELECT billseries.serialno FROM billseries WHERE seriesname='" & serialName.Replace("'", "''") & "') AND pcode = " & partyId.ToString().Trim()
                ' The series override is read through G_Con's connection string, not through the
                ' DAO database used for the base value.
                Dim dt As System.Data.DataTable = KbModCommonForAll.pmsFillDataTable(sql, G_Con.ConnectionString)
                If dt.Rows.Count > 0 Then creditDaysText = Convert.ToString(dt.Rows(0)("Creditdays"))
            End If
            Return creditDaysText
        Catch flotingReportEx As Exception
            LogFlotingReportException("GetFlotingReportPartyCreditDays", flotingReportEx)
            Return ""
        End Try
    End Function

End Class
