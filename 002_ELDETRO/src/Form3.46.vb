' Runs the sale-entry form's godown stock check, its menu options stored in parameter2, and a
' floating report button that starts, restores or closes an external report process.
' EnsureFlotingReportButton builds the button once and hooks the sale fields, so edits relaunch
' the report while flotingReportOpenedByButton is set. Each button action raises
' flotingReportButtonActionSeq and marks the button busy. ScheduleFlotingReportButtonReenable then
' polls for the process on a pool thread and hands the final update back to the UI thread.
' flotingReportAutoSyncing is raised around every code-driven change to the auto menu's Checked,
' so FlotingReportAutoMenuCheckedChanged ignores those changes.
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports MANTRA.MFS100
Imports pmsCommonNet4v2.PmsCommonClass
Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When the GodNegative flag is False, the godown must hold at least Text23 + Text19 + Text45
    ''' of the product. pmsIxvalinEnt decides how stock is read. When set, stock comes from the
    ''' batch in Text13 for that godown. Otherwise it is the product's godown quantity as of the
    ''' date in Text6. For example, stock 10 against 8 + 2 + 1 = 11 shows the message, moves focus
    ''' to Text23 and leaves the combo in front. The reset steps at the end run only when the check
    ''' passes or is skipped.
    ''' </summary>
    Private Sub Combo16_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Combo16.LostFocus
        On Error Resume Next
        Dim NegativeL As Integer
        Dim pp As Long
        Dim MyBatch As String
        Dim ProdStock As Object, StockQty As Double
        If pmsIxvalinEnt = True Then
            If mytable328.Fields("GodNegative").Value = False And Combo16.Text.Trim <> "" Then
                NegativeL = 0


                ' The product number is kept in TextPrd's AccessibleDescription, not in its Text.
                ' Val turns a non-numeric value into 0.
                pp = Val(TextPrd.AccessibleDescription)
                MyBatch = Text13.Text.Trim
                If Combo16.Text.Trim <> "" Then
                    ProdStock = StockPno1BatchGodown(Val(pp), Trim$(MyBatch), Trim$(Combo16.Text))
                    ' ProdStock is Object, so this comparison and the subtraction in the message
                    ' rely on late binding to the numeric value the stock function returns.
                    If ProdStock < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) + StockQty Then
                        MsgBox("Stock in Godown " & Combo16.Text & vbCr & "  Stock = " & (ProdStock - StockQty), MsgBoxStyle.Information)
                        Text23.Focus()
                        Exit Sub
                    End If
                End If
            End If
        Else
            ' Without a batch, the stock check is repeated for the invoice date, so a stock
            ' reading for a different date gives a different result.
            If Combo16.Text.Trim <> "" Then
                If mytable328.Fields("GodNegative").Value = False Then
                    ProdStock = Sk_ProdGodownQty(Val(TextPrd.AccessibleDescription), Combo16.Text, CDate(Text6.Text))
                    If ProdStock < Val(Text23.Text) + Val(Text19.Text) + Val(Text45.Text) Then
                        MsgBox("Stock Negative in Godown " & Combo16.Text & vbCr & "  Stock = " & ProdStock, MsgBoxStyle.Information)
                        Text23.Focus()
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' The combo gets its normal look back, drops behind overlapping controls, and puts the
        ' caret after its text.
        Combo16.BackColor = Color.White
        Combo16.SendToBack()
        Combo16.SelectionStart = Combo16.Text.Length
    End Sub


    ''' <summary>
    ''' Moving focus onto Command1, for example by tabbing, clicks it at once, so entering the
    ''' button already runs its action.
    ''' </summary>
    Private Sub Command1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Enter
        On Error Resume Next
        Command1.PerformClick()
    End Sub


    ''' <summary>
    ''' Each of these toggles stores its option as a parameter2 row. The row is always deleted
    ''' first, matching its name case-insensitively through ucase. The menu check is then flipped,
    ''' and a row with value 1 is inserted only when the item is now checked. A missing row
    ''' therefore means off, and repeated clicks never leave duplicate rows.
    ''' </summary>
    Private Sub DoNotClearSalesmanNameToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoNotClearSalesmanNameToolStripMenuItem.Click
        On Error Resume Next
        Dim pp As String = "delete from parameter2 where ucase(fieldname1)='SALE_NOT_CLEAR_SM'"
        pmsRunSQLQuery(pp, G_con1, False)
        If DoNotClearSalesmanNameToolStripMenuItem.Checked = True Then
            DoNotClearSalesmanNameToolStripMenuItem.Checked = False
        Else
            DoNotClearSalesmanNameToolStripMenuItem.Checked = True
        End If
        If DoNotClearSalesmanNameToolStripMenuItem.Checked = True Then
            pp = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('SALE_NOT_CLEAR_SM',1)"
            pmsRunSQLQuery(pp, G_con1, False)
        End If
    End Sub

    ''' <summary>
    ''' Same delete, flip, insert pattern for the option that moves first focus to the Conv1
    ''' multi-discount field. The trailing Checked assignments only repeat the value already set.
    ''' </summary>
    Private Sub FirstFocusOnConv1MultiDiscountToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles FirstFocusOnConv1MultiDiscountToolStripMenuItem.Click
        On Error Resume Next
        Dim pp As String
        pp = "delete from parameter2 where ucase(fieldname1)='SALE_FOCUS_CONV1'"
        pmsRunSQLQuery(pp, G_con1, False)
        If FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = True Then
            FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = False
        Else
            FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = True
        End If
        If FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = True Then
            pp = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('SALE_FOCUS_CONV1',1)"
            pmsRunSQLQuery(pp, G_con1, False)
            FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = True
        Else
            FirstFocusOnConv1MultiDiscountToolStripMenuItem.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Same delete, flip, insert pattern for keeping the invoice number and date after Accept,
    ''' stored under SALE_DONT_RESET_INVNO.
    ''' </summary>
    Private Sub DoNotResetInvoiceDateAfterAcceptToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Click
        On Error Resume Next
        Dim pp As String
        pp = "delete from parameter2 where ucase(fieldname1)='SALE_DONT_RESET_INVNO'"
        pmsRunSQLQuery(pp, G_con1, False)
        If DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = True Then
            DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = False
        Else
            DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = True
        End If
        If DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = True Then
            pp = "INSERT INTO PARAMETER2 (FIELDNAME1,FIELDVALUE1)VALUES('SALE_DONT_RESET_INVNO',1)"
            pmsRunSQLQuery(pp, G_con1, False)
            DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = True
        Else
            DoNotResetInvoiceDateAfterAcceptToolStripMenuItem.Checked = False
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' The tax detail form opens modally with this form as owner, so the sale screen stays
        ' blocked until it closes.
        pmsFrmTaxDetail_SALE.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Builds the floating report button at most once and returns at once if it already exists. The
    ''' saved auto flag is read first, and the menu is synced while flotingReportAutoSyncing is True
    ''' so the CheckedChanged handler does not act on it. The button is added to Controls before it
    ''' is positioned, because positioning searches the form's controls. The sale fields are hooked
    ''' last, and the early return keeps this from happening a second time while the button exists.
    ''' </summary>
    Private Sub EnsureFlotingReportButton()
        Try
            If btnFlotingReport IsNot Nothing Then
                Return
            End If

            flotingReportAutoEnabled = ReadFlotingReportAutoEnabled()
            If flotingReportAutoMenuItem IsNot Nothing Then
                flotingReportAutoSyncing = True
                flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
                flotingReportAutoSyncing = False
            End If

            btnFlotingReport = New System.Windows.Forms.Button()
            btnFlotingReport.Name = "btnFlotingReport"
            btnFlotingReport.Text = "FR"
            btnFlotingReport.Size = New System.Drawing.Size(36, 24)
            ' Setting Minimum and Maximum to the same 36x24 size keeps the button from being
            ' resized by layout or font scaling.
            btnFlotingReport.MinimumSize = btnFlotingReport.Size
            btnFlotingReport.MaximumSize = btnFlotingReport.Size
            btnFlotingReport.TabStop = False
            btnFlotingReport.Font = New System.Drawing.Font(Me.Font.FontFamily, 8.25!, System.Drawing.FontStyle.Bold)
            btnFlotingReport.FlatStyle = System.Windows.Forms.FlatStyle.Flat
            btnFlotingReport.FlatAppearance.BorderSize = 1
            btnFlotingReport.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            btnFlotingReport.Cursor = System.Windows.Forms.Cursors.Hand
            btnFlotingReport.Visible = True
            ' The state is refreshed before the button is shown, so its accent color and tooltip
            ' match the loaded auto flag from the first paint.
            RefreshFlotingReportButtonState()
            AddHandler btnFlotingReport.Click, AddressOf btnFlotingReport_Click
            Me.Controls.Add(btnFlotingReport)
            PositionFlotingReportButtons()
            HookFlotingReportSaleFields()
        Catch ex As Exception
            LogFlotingReportException("EnsureFlotingReportButton", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the payment settings button once. Later calls only reposition it. The top-right
    ''' anchor keeps it next to the right edge when the form is resized.
    ''' </summary>
    Private Sub EnsureSalePaymentSettingsButton()
        On Error Resume Next

        If btnSalePaymentSettings IsNot Nothing Then
            PositionSalePaymentSettingsButton()
            Return
        End If

        btnSalePaymentSettings = New System.Windows.Forms.Button()
        btnSalePaymentSettings.Name = "btnSalePaymentSettings"
        ' The shared helper sets the button's look and its "Payment settings" tooltip through
        ' ToolTip1, using the form's back color.
        PmsSettingButtonHelper.ConfigureSettingButton(btnSalePaymentSettings, ToolTip1, "Payment settings", Me.BackColor)
        btnSalePaymentSettings.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        AddHandler btnSalePaymentSettings.Click, AddressOf btnSalePaymentSettings_Click
        Me.Controls.Add(btnSalePaymentSettings)
        PositionSalePaymentSettingsButton()
    End Sub

    Private Sub btnSalePaymentSettings_Click(sender As Object, e As EventArgs)
        On Error Resume Next

        ' Using disposes the settings dialog when it closes, so each click opens a fresh instance.
        Using settingsForm As New SK_FrmInvCamntSetting()
            settingsForm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' Places the FR button 180 pixels plus its own width to the left of the lime document-info
    ''' control, level with that control's top. For example, an anchor at Left 900 with a 36-wide
    ''' button gives 900 - 36 - 180 = 684. With no anchor, the button sits 4 pixels from the right
    ''' edge at Top 48, so a 1000-wide client area gives 960. The payment settings button is
    ''' repositioned afterwards, because the two share the top-right area.
    ''' </summary>
    Private Sub PositionFlotingReportButtons()
        Try
            If btnFlotingReport Is Nothing Then
                Return
            End If

            ' The button is added back if something removed it from the form, because the lookup
            ' below and the BringToFront call need it in Controls.
            If Not Me.Controls.Contains(btnFlotingReport) Then
                Me.Controls.Add(btnFlotingReport)
            End If

            Dim anchorControl As System.Windows.Forms.Control = FindFlotingReportDocumentInfoControl()
            If anchorControl IsNot Nothing Then
                Dim buttonLeft As Integer = anchorControl.Left - btnFlotingReport.Width - 180
                ' A result below 4, for example when the anchor sits near the left, is clamped to
                ' 4 so the button stays inside the form.
                If buttonLeft < 4 Then
                    buttonLeft = Math.Max(4, anchorControl.Left - btnFlotingReport.Width - 180)
                End If
                btnFlotingReport.Left = buttonLeft
                btnFlotingReport.Top = Math.Max(4, anchorControl.Top)
            Else
                btnFlotingReport.Left = Math.Max(4, Me.ClientSize.Width - btnFlotingReport.Width - 4)
                btnFlotingReport.Top = 48
            End If

            btnFlotingReport.Visible = True
            btnFlotingReport.BringToFront()
            PositionSalePaymentSettingsButton()
        Catch ex As Exception
            LogFlotingReportException("PositionFlotingReportButtons", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps the payment settings button 8 pixels from the right edge at Top 2. For example, a
    ''' 1000-wide client area and a 24-wide button give Left 968. Whether it shows is decided by the
    ''' shared helper each time, not fixed when the button is created.
    ''' </summary>
    Private Sub PositionSalePaymentSettingsButton()
        On Error Resume Next

        If btnSalePaymentSettings Is Nothing Then
            Return
        End If

        If Not Me.Controls.Contains(btnSalePaymentSettings) Then
            Me.Controls.Add(btnSalePaymentSettings)
        End If

        btnSalePaymentSettings.Left = Math.Max(4, Me.ClientSize.Width - btnSalePaymentSettings.Width - 8)
        btnSalePaymentSettings.Top = 2
        btnSalePaymentSettings.Visible = PmsSettingButtonHelper.ShouldShowSettingButton()
        btnSalePaymentSettings.BringToFront()
    End Sub

    ''' <summary>
    ''' Finds the anchor for the FR button by looking at the form's direct child controls only. A
    ''' control qualifies if it is visible, is not the FR button, has Top between 35 and 95 and Left
    ''' in the right half, has a lime back color, and is at least 70 by 16. The rightmost control
    ''' that qualifies wins. Nothing is returned when none qualify or when an error occurs, and the
    ''' caller then falls back to the right edge.
    ''' </summary>
    Private Function FindFlotingReportDocumentInfoControl() As System.Windows.Forms.Control
        Try
            Dim bestControl As System.Windows.Forms.Control = Nothing
            For Each ctrl As System.Windows.Forms.Control In Me.Controls
                If ctrl Is btnFlotingReport OrElse Not ctrl.Visible Then
                    Continue For
                End If
                ' Integer division halves the client width. With 1000 pixels, a control must start
                ' at Left 500 or more.
                If ctrl.Top < 35 OrElse ctrl.Top > 95 OrElse ctrl.Left < (Me.ClientSize.Width \ 2) Then
                    Continue For
                End If
                If ctrl.BackColor.ToArgb() <> System.Drawing.Color.Lime.ToArgb() AndAlso
                   ctrl.BackColor.ToArgb() <> System.Drawing.Color.FromArgb(0, 255, 0).ToArgb() Then
                    Continue For
                End If
                If ctrl.Width < 70 OrElse ctrl.Height < 16 Then
                    Continue For
                End If
                If bestControl Is Nothing OrElse ctrl.Left > bestControl.Left Then
                    bestControl = ctrl
                End If
            Next
            Return bestControl
        Catch ex As Exception
            LogFlotingReportException("FindFlotingReportDocumentInfoControl", ex)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Routes TextChanged from fourteen sale fields to one handler. These cover the party, product
    ''' code, product, batch, quantities and related fields, so any edit can push fresh values to
    ''' the open report.
    ''' </summary>
    Private Sub HookFlotingReportSaleFields()
        Try
            AddHandler TextParty.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler txtPcode.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler TextPrd.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text13.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text43.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text8.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text32.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text222.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text223.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text23.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text19.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text45.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Combo10.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
            AddHandler Text5.TextChanged, AddressOf FlotingReportSaleFieldTextChanged
        Catch ex As Exception
            LogFlotingReportException("HookFlotingReportSaleFields", ex)
        End Try
    End Sub

    Private Sub FlotingReportSaleFieldTextChanged(sender As Object, e As EventArgs)
        Try
            ' Edits are passed on only while the report was opened through the button or the menu.
            ' Otherwise typing starts no process.
            If Not flotingReportOpenedByButton Then
                Return
            End If

            Dim textControl As System.Windows.Forms.Control = TryCast(sender, System.Windows.Forms.Control)
            If textControl Is Nothing Then
                Return
            End If

            ' The changed control's name and new text are sent as the launch reason, with
            ' forceOpen False so an existing report gets the update.
            LaunchFlotingReport(textControl.Name, textControl.Text, False)
        Catch ex As Exception
            LogFlotingReportException("FlotingReportSaleFieldTextChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the report window only when it is a child of this form with the exact title "Floting
    ''' Report System - A". Zero means none was found.
    ''' </summary>
    Private Function GetAttachedFlotingReportWindow() As IntPtr
        Try
            ' Reading Me.Handle would create the window handle. Checking IsHandleCreated first
            ' stops a lookup from forcing handle creation too early.
            If Not Me.IsHandleCreated Then
                Return IntPtr.Zero
            End If

            Return FindFlotingReportChildWindow(Me.Handle, IntPtr.Zero, Nothing, "Floting Report System - A")
        Catch ex As Exception
            LogFlotingReportException("GetAttachedFlotingReportWindow", ex)
            Return IntPtr.Zero
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when the attached report window exists, is minimized, and the restore
    ''' request reports success. Any other case returns False, so the click handler goes on to close
    ''' the report.
    ''' </summary>
    Private Function RestoreMinimizedFlotingReportWindow() As Boolean
        Try
            Dim reportHandle As IntPtr = GetAttachedFlotingReportWindow()
            If reportHandle = IntPtr.Zero OrElse Not IsIconic(reportHandle) Then
                Return False
            End If

            ' 9 is the Win32 restore command. ShowWindowAsync queues it and does not wait for the
            ' report process to respond.
            If ShowWindowAsync(reportHandle, 9) Then
                GlobalErrorHandler.LogMessage("Floating report button action requested: RESTORE", "btnFlotingReport_Click", "pmsdistribution.vb")
                Return True
            End If
        Catch ex As Exception
            LogFlotingReportException("RestoreMinimizedFlotingReportWindow", ex)
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Toggles the report. Clicks are ignored while busy. Otherwise the action gets a new sequence
    ''' number, so re-enable callbacks from earlier actions become stale. An open report is restored
    ''' if minimized and closed otherwise. When closed, any leftover process is killed, the auto
    ''' flags are set and saved, and the report is launched. The Finally block schedules re-enabling
    ''' for every path except close.
    ''' </summary>
    Private Sub btnFlotingReport_Click(sender As Object, e As EventArgs)
        Dim actionSeq As Integer = 0
        Dim keepButtonLockedForClose As Boolean = False
        ' FlotingReportButtonBusyMs is the default startup wait. The missing-executable path
        ' lowers it to 500 and the error path to 0.
        Dim readyDelayMs As Integer = FlotingReportButtonBusyMs

        Try
            GlobalErrorHandler.LogMessage("btnFlotingReport_Click invoked.", "btnFlotingReport_Click", "pmsdistribution.vb")

            If flotingReportButtonBusy Then
                Return
            End If

            flotingReportButtonActionSeq += 1
            actionSeq = flotingReportButtonActionSeq
            SetFlotingReportButtonBusy(True, "Processing...")

            If flotingReportOpenedByButton Then
                ' Restoring counts as the whole action. The Return still goes through Finally, so
                ' the button is re-enabled after the normal wait.
                If RestoreMinimizedFlotingReportWindow() Then
                    Return
                End If

                ' On close, the button stays disabled because Finally skips scheduling, and the
                ' re-enable is left to code outside this handler.
                keepButtonLockedForClose = True
                GlobalErrorHandler.LogMessage("Floating report button action requested: CLOSE", "btnFlotingReport_Click", "pmsdistribution.vb")
                CloseFlotingReport()
            Else
                Dim targetExecutable As String = ResolveFlotingReportSystemExe()
                ' A report process already running for this install, while the form thinks none is
                ' open, is killed first, so the launch below does not start a second copy.
                If IsFlotingReportProcessRunningForThisInstall() Then
                    GlobalErrorHandler.LogMessage("Floating report OPEN is cleaning a stale sidecar process.", "btnFlotingReport_Click", "pmsdistribution.vb")
                    KillFlotingReportProcesses(targetExecutable)
                End If

                ' Opening also turns auto mode on and saves it. The menu is synced under the sync
                ' guard before the button refresh.
                flotingReportOpenedByButton = True
                flotingReportAutoEnabled = True
                WriteFlotingReportAutoEnabled(flotingReportAutoEnabled)
                flotingReportAutoSyncing = True
                If flotingReportAutoMenuItem IsNot Nothing AndAlso flotingReportAutoMenuItem.Checked <> flotingReportAutoEnabled Then
                    flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
                End If
                flotingReportAutoSyncing = False
                RefreshFlotingReportButtonState()

                GlobalErrorHandler.LogMessage("Floating report button action requested: OPEN", "btnFlotingReport_Click", "pmsdistribution.vb")
                Dim manualArguments As String = BuildFlotingReportSaleCommand("manual", "button")
                ' With no executable, every flag set above is undone and saved again, the button
                ' is refreshed, and the updater for the "analytics" package is started. The button
                ' then re-enables after 500 ms, with no process to wait for.
                If Not File.Exists(targetExecutable) Then
                    readyDelayMs = 500
                    GlobalErrorHandler.LogMessage("Floating report executable not found: " & targetExecutable, "btnFlotingReport_Click", "pmsdistribution.vb")

                    flotingReportOpenedByButton = False
                    flotingReportAutoEnabled = False
                    WriteFlotingReportAutoEnabled(flotingReportAutoEnabled)
                    flotingReportAutoSyncing = True
                    If flotingReportAutoMenuItem IsNot Nothing AndAlso flotingReportAutoMenuItem.Checked <> flotingReportAutoEnabled Then
                        flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
                    End If
                    flotingReportAutoSyncing = False
                    RefreshFlotingReportButtonState()
                    common.LaunchMissingOptionalPackageUpdater("analytics")
                    Return
                End If

                ' This argument string is built only for the launch log below. The actual start is
                ' done by LaunchFlotingReport, which is given only the reason, the source and
                ' forceOpen.
                If manualArguments.Trim() <> "" Then
                    manualArguments = manualArguments & " --owner-hwnd " & QuoteCommandArgument(Me.Handle.ToInt64().ToString())
                    manualArguments = manualArguments & " --transaction-type " & QuoteCommandArgument(GetFlotingReportTransactionType())
                    manualArguments = "--copy A --report-view sale-summary" & manualArguments
                Else
                    manualArguments = "<no data>"
                End If
                ShowFlotingReportMessage("Floating Report Button - ON", targetExecutable, manualArguments, True)
                LaunchFlotingReport("manual", "button", True)
            End If
        Catch ex As Exception
            LogFlotingReportException("btnFlotingReport_Click", ex)
            ' A delay of 0 makes the scheduled re-enable skip the startup wait after an exception.
            readyDelayMs = 0
        Finally
            If Not keepButtonLockedForClose Then
                ScheduleFlotingReportButtonReenable(actionSeq, readyDelayMs)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sets the busy flag and the button's Enabled state, and stores a status line for the tooltip.
    ''' A blank busyText becomes "Processing...", and clearing busy also clears the status. The
    ''' accent color is not refreshed here.
    ''' </summary>
    Private Sub SetFlotingReportButtonBusy(isBusy As Boolean, Optional busyText As String = "Processing...")
        Try
            If btnFlotingReport Is Nothing Then
                Return
            End If

            flotingReportButtonBusy = isBusy
            Dim actionText As String = If(String.IsNullOrWhiteSpace(busyText), "Processing...", busyText)
            flotingReportButtonBusyStatus = If(isBusy, actionText, String.Empty)
            btnFlotingReport.Text = "FR"
            btnFlotingReport.Enabled = Not isBusy
            RefreshFlotingReportButtonToolTip()
        Catch ex As Exception
            LogFlotingReportException("SetFlotingReportButtonBusy", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Waits on a pool thread before re-enabling the button. openedByButton is taken when
    ''' scheduling and not read later. If it is set, the thread polls up to 2500 ms for the process,
    ''' then waits the startup delay, and then waits until the process shows up or 30 seconds pass.
    ''' At least 250 ms of busy time follows. The final UI update runs through BeginInvoke and does
    ''' nothing if a newer action changed the sequence number.
    ''' </summary>
    Private Sub ScheduleFlotingReportButtonReenable(actionSeq As Integer, Optional readyDelayMs As Integer = -1)
        Try
            Dim openedByButton As Boolean = flotingReportOpenedByButton
            Threading.ThreadPool.QueueUserWorkItem(
                Sub()
                    Try
                        Dim openStateTimeoutMs As Integer = 15000
                        Dim minimumBusyMs As Integer = 250
                        Dim openStateSelfHealMs As Integer = 30000
                        Dim openStateWaitMs As Integer = 0

                        If openedByButton Then
                            ' This waits at most ten 250 ms polls, or 2500 ms, and ends at once if
                            ' the process is already running.
                            While openStateWaitMs < 2500 AndAlso Not IsFlotingReportProcessRunningForThisInstall()
                                Threading.Thread.Sleep(250)
                                openStateWaitMs += 250
                            End While
                        End If

                        ' A non-negative delay is capped at 15000 ms. -1, the default, takes
                        ' FlotingReportButtonBusyMs. For example, 500 gives at most two 250 ms
                        ' polls, and 0 gives none.
                        Dim startupBusyMs As Integer = If(readyDelayMs >= 0, Math.Min(readyDelayMs, openStateTimeoutMs), FlotingReportButtonBusyMs)
                        Dim stableReadyWaitMs As Integer = 0

                        While stableReadyWaitMs < startupBusyMs AndAlso Not IsFlotingReportProcessRunningForThisInstall()
                            Threading.Thread.Sleep(250)
                            stableReadyWaitMs += 250
                        End While

                        If openedByButton Then
                            ' The 30-second self-heal limit is counted from this point, so it
                            ' comes on top of the waits above.
                            Dim openStateObservedUtc As DateTime = DateTime.UtcNow

                            While Not IsFlotingReportProcessRunningForThisInstall()
                                Dim openStateElapsedMs As Integer = CInt((DateTime.UtcNow - openStateObservedUtc).TotalMilliseconds)

                                If openStateElapsedMs >= openStateSelfHealMs Then
                                    GlobalErrorHandler.LogMessage("Floating report OPEN self-healed after 30 seconds without a detectable sidecar. Turning button OFF without process kill.", "btnFlotingReport_Click", "pmsdistribution.vb")
                                    ' After 30 seconds with no process, auto mode is switched off
                                    ' without killing anything. The thread returns before the UI
                                    ' update below, so the button is not re-enabled here.
                                    SetFlotingReportAutoEnabled(Me, False, True)
                                    Return
                                End If

                                Threading.Thread.Sleep(250)
                            End While
                        End If

                        Dim delayUpdatePrefixMs As Integer = 0
                        ' At least one 250 ms sleep always happens, so the busy state lasts long
                        ' enough to be seen.
                        While delayUpdatePrefixMs < minimumBusyMs
                            Threading.Thread.Sleep(250)
                            delayUpdatePrefixMs += 250
                        End While

                        ' Control and form state are changed only on the UI thread. BeginInvoke
                        ' posts the work there without blocking this pool thread.
                        Me.BeginInvoke(New Action(Sub()
                                                      ' A newer click or monitor recovery has raised the
                                                      ' sequence number, so this callback is stale and
                                                      ' must not change the button.
                                                      If actionSeq <> flotingReportButtonActionSeq Then
                                                          Return
                                                      End If

                                                      ' The process is checked again at the final moment.
                                                      ' If it closed during the waits, the open and auto
                                                      ' state is cleared and saved before the button
                                                      ' re-enables.
                                                      If openedByButton AndAlso Not IsFlotingReportProcessRunningForThisInstall() Then
                                                          flotingReportOpenedByButton = False
                                                          flotingReportAutoEnabled = False
                                                          flotingReportAutoSyncing = True
                                                          WriteFlotingReportAutoEnabled(False)
                                                          If flotingReportAutoMenuItem IsNot Nothing AndAlso flotingReportAutoMenuItem.Checked <> flotingReportAutoEnabled Then
                                                              flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
                                                          End If
                                                          flotingReportAutoSyncing = False
                                                          SetFlotingReportAutoEnabled(Me, False, True)
                                                      End If
                                                      Me.BringToFront()
                                                      SetFlotingReportButtonBusy(False)
                                                  End Sub))
                    Catch ex As Exception
                        ' If the wait fails, the button is still re-enabled on the UI thread, and
                        ' only when no newer action has started.
                        LogFlotingReportException("ScheduleFlotingReportButtonReenable.RunBusyTimer", ex)
                        Me.BeginInvoke(New Action(Sub()
                                                      If actionSeq = flotingReportButtonActionSeq Then
                                                          flotingReportButtonBusy = False
                                                          If btnFlotingReport IsNot Nothing Then
                                                              btnFlotingReport.Enabled = True
                                                          End If
                                                          RefreshFlotingReportButtonState()
                                                      End If
                                                  End Sub))
                    End Try
                End Sub)
        Catch ex As Exception
            ' If the work item could not be queued, the button is re-enabled right away on the
            ' calling thread, under the same sequence check.
            LogFlotingReportException("ScheduleFlotingReportButtonReenable", ex)
            If actionSeq = flotingReportButtonActionSeq Then
                flotingReportButtonBusy = False
                If btnFlotingReport IsNot Nothing Then
                    btnFlotingReport.Enabled = True
                End If
                RefreshFlotingReportButtonState()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates the monitor timer on first use and keeps it after that. Stopping and then starting
    ''' restarts the interval count, so the first tick comes a full FlotingReportOpenStateMonitorMs
    ''' after this call.
    ''' </summary>
    Private Sub StartFlotingReportOpenStateMonitor()
        Try
            If flotingReportOpenStateMonitorTimer Is Nothing Then
                flotingReportOpenStateMonitorTimer = New System.Windows.Forms.Timer()
                flotingReportOpenStateMonitorTimer.Interval = FlotingReportOpenStateMonitorMs
                AddHandler flotingReportOpenStateMonitorTimer.Tick, AddressOf FlotingReportOpenStateMonitorTick
            End If
            flotingReportOpenStateMonitorTimer.Stop()
            flotingReportOpenStateMonitorTimer.Start()
        Catch ex As Exception
            LogFlotingReportException("StartFlotingReportOpenStateMonitor", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unhooks and disposes the timer and sets it to Nothing, so the next start builds a new one.
    ''' Calling this again with no timer does nothing.
    ''' </summary>
    Private Sub StopFlotingReportOpenStateMonitor()
        Try
            If flotingReportOpenStateMonitorTimer Is Nothing Then
                Return
            End If
            flotingReportOpenStateMonitorTimer.Stop()
            RemoveHandler flotingReportOpenStateMonitorTimer.Tick, AddressOf FlotingReportOpenStateMonitorTick
            flotingReportOpenStateMonitorTimer.Dispose()
            flotingReportOpenStateMonitorTimer = Nothing
        Catch ex As Exception
            LogFlotingReportException("StopFlotingReportOpenStateMonitor", ex)
        End Try
    End Sub

    ''' <summary>
    ''' On each tick, nothing happens while the report process runs. Once it is gone, the monitor
    ''' stops itself and the sequence number is raised so pending re-enables are dropped. The open
    ''' and auto flags are cleared and saved, the menu is synced, and the button shows "Closing..."
    ''' until a new re-enable runs with the default delay.
    ''' </summary>
    Private Sub FlotingReportOpenStateMonitorTick(sender As Object, e As EventArgs)
        Try
            Dim processRunning As Boolean = IsFlotingReportProcessRunningForThisInstall()
            If processRunning Then
                Return
            End If

            StopFlotingReportOpenStateMonitor()

            flotingReportButtonActionSeq += 1
            Dim recoverySeq As Integer = flotingReportButtonActionSeq
            flotingReportOpenedByButton = False
            flotingReportAutoEnabled = False
            flotingReportAutoSyncing = True
            WriteFlotingReportAutoEnabled(False)
            If flotingReportAutoMenuItem IsNot Nothing AndAlso flotingReportAutoMenuItem.Checked <> flotingReportAutoEnabled Then
                flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
            End If
            flotingReportAutoSyncing = False
            SetFlotingReportButtonBusy(True, "Closing...")
            ' The open flag was cleared just above, so the scheduled re-enable skips its wait for
            ' the process to open and only waits the default delay and the minimum.
            ScheduleFlotingReportButtonReenable(recoverySeq, -1)
        Catch ex As Exception
            LogFlotingReportException("FlotingReportOpenStateMonitorTick", ex)
            StopFlotingReportOpenStateMonitor()
        End Try
    End Sub

    ''' <summary>
    ''' Only writes the launch details to the log and shows nothing on screen: executable,
    ''' arguments, force flag, window handle, party and product. Reading Me.Handle here creates the
    ''' form's handle if it does not exist yet.
    ''' </summary>
    Private Sub ShowFlotingReportMessage(title As String, executablePath As String, commandArguments As String, forceOpen As Boolean)
        Try
            GlobalErrorHandler.LogMessage("ShowFlotingReportMessage title=" & title & " exe=" & executablePath & " forceOpen=" & forceOpen.ToString(), "ShowFlotingReportMessage", "pmsdistribution.vb")
            Dim infoMessage As String = "Executable: " & executablePath & Environment.NewLine &
                                           "Command: " & commandArguments & Environment.NewLine &
                                           "Process Force Open: " & forceOpen.ToString() & Environment.NewLine &
                                           "Window: " & Me.Handle.ToInt64().ToString() & Environment.NewLine &
                                           "Party: " & TextParty.Text.Trim() & Environment.NewLine &
                                           "Product: " & TextPrd.Text.Trim()
            GlobalErrorHandler.LogMessage("Floating report launch payload: " & Environment.NewLine & infoMessage, "ShowFlotingReportMessage", "pmsdistribution.vb")
        Catch ex As Exception
            LogFlotingReportException("ShowFlotingReportMessage", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Handles the auto menu when the user checks or unchecks it. Code-driven changes are skipped
    ''' through flotingReportAutoSyncing. The open and auto flags follow the check and are saved.
    ''' Checking it launches the report only if the sale has context. Otherwise it is turned back
    ''' off, and setting Checked to False with the guard lowered runs this handler again through its
    ''' Else path, which also calls CloseFlotingReport.
    ''' </summary>
    Private Sub FlotingReportAutoMenuCheckedChanged(sender As Object, e As EventArgs)
        Try
            If flotingReportAutoSyncing Then
                Return
            End If

            ' CType throws if the sender is not a ToolStripMenuItem, and the Catch below then logs
            ' the error.
            Dim autoMenuItem As System.Windows.Forms.ToolStripMenuItem = CType(sender, System.Windows.Forms.ToolStripMenuItem)
            flotingReportAutoEnabled = autoMenuItem.Checked
            flotingReportOpenedByButton = flotingReportAutoEnabled
            WriteFlotingReportAutoEnabled(flotingReportAutoEnabled)
            RefreshFlotingReportButtonState()
            If flotingReportAutoEnabled Then
                If HasFlotingReportSaleContext() Then
                    LaunchFlotingReport("startup", "menu", True)
                Else
                    flotingReportAutoEnabled = False
                    flotingReportOpenedByButton = False
                    autoMenuItem.Checked = False
                    WriteFlotingReportAutoEnabled(False)
                    RefreshFlotingReportButtonState()
                End If
            Else
                CloseFlotingReport()
            End If
        Catch ex As Exception
            LogFlotingReportException("FlotingReportAutoMenuCheckedChanged", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the button one of three fixed accent colors: disabled, busy but still enabled, or
    ''' idle. Then it updates the tooltip and syncs the auto menu's check under the sync guard. The
    ''' Catch also lowers the guard, because a flag left True would make the menu handler ignore
    ''' every later user click.
    ''' </summary>
    Private Sub RefreshFlotingReportButtonState()
        Try
            If btnFlotingReport Is Nothing Then
                Return
            End If

            Dim accentColor As System.Drawing.Color
            If Not btnFlotingReport.Enabled Then
                accentColor = System.Drawing.Color.FromArgb(128, 134, 142)
            ElseIf flotingReportButtonBusy Then
                accentColor = System.Drawing.Color.FromArgb(214, 156, 63)
            Else
                accentColor = System.Drawing.Color.FromArgb(205, 31, 133)
            End If

            DorlelioFloatingEntryBridge.ApplySoftButtonAppearance(Me, btnFlotingReport, accentColor)
            btnFlotingReport.Text = "FR"
            RefreshFlotingReportButtonToolTip()
            flotingReportAutoSyncing = True
            If flotingReportAutoMenuItem IsNot Nothing AndAlso flotingReportAutoMenuItem.Checked <> flotingReportAutoEnabled Then
                flotingReportAutoMenuItem.Checked = flotingReportAutoEnabled
            End If
            flotingReportAutoSyncing = False
        Catch ex As Exception
            flotingReportAutoSyncing = False
            LogFlotingReportException("RefreshFlotingReportButtonState", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a three-line tooltip: title, the current action and a usage line. While busy, the
    ''' action is the stored status, with a default wait message when that is blank. Otherwise it
    ''' says whether a click will close or restore the report, or open it. The same text goes into
    ''' the accessible description.
    ''' </summary>
    Private Sub RefreshFlotingReportButtonToolTip()
        Try
            If btnFlotingReport Is Nothing OrElse btnFlotingReport.IsDisposed Then
                Return
            End If

            Dim action As String = If(flotingReportButtonBusy,
                                      If(String.IsNullOrWhiteSpace(flotingReportButtonBusyStatus), "Please wait while Floating Report finishes.", flotingReportButtonBusyStatus),
                                      If(flotingReportOpenedByButton, "Click to close the live report, or restore it if minimized.", "Click to open the live floating report."))
            Dim useText As String = "It shows the current sale party, product, invoice, balance and payment details and updates while you work."
            Dim toolTipText As String = "Floating Report (FR)" & Environment.NewLine &
                                        action & Environment.NewLine &
                                        useText
            btnFlotingReport.AccessibleName = "Floating Report"
            btnFlotingReport.AccessibleDescription = toolTipText
            If ToolTip1 IsNot Nothing Then
                ToolTip1.SetToolTip(btnFlotingReport, toolTipText)
            End If
        Catch ex As Exception
            LogFlotingReportException("RefreshFlotingReportButtonToolTip", ex)
        End Try
    End Sub

End Class
