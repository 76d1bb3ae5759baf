#Region "Automatic Data Check Status Screen"
'Description: Displays results of the automatic data check while each named check executes.
Friend Class DataMaintenanceAutoCheckStatusForm
    Inherits Form

#Region "Variables"
    ''' <summary>
    ''' Copied from the constructor argument, so the order fixed at construction is the order of
    ''' list rows, of progress steps and of execution.
    ''' </summary>
    Private ReadOnly checkTasks As List(Of DataMaintenanceAutoCheckTask)
    Private ReadOnly statusList As ListView = New ListView()
    Private ReadOnly checkProgress As ProgressBar = New ProgressBar()
    Private ReadOnly summaryLabel As Label = New Label()
    Private ReadOnly closeButton As Button = New Button()
    ''' <summary>
    ''' Set on the first Shown event, so RunChecks is queued once per form instance even if OnShown
    ''' runs again.
    ''' </summary>
    Private hasStarted As Boolean
#End Region

#Region "Constructors"
    Friend Sub New(ByVal tasks As IEnumerable(Of DataMaintenanceAutoCheckTask))
        ' The sequence is copied into a list before the layout is built, because
        ' InitializeStatusForm reads its Count for the progress bar maximum.
        checkTasks = New List(Of DataMaintenanceAutoCheckTask)(tasks)
        InitializeStatusForm()
    End Sub

#End Region

#Region "Form Design"
    'Description: Builds the form/control layout for named automatic check progress and results.
    Private Sub InitializeStatusForm()
        ' Dpi scaling lets the fixed pixel sizes and coordinates below grow with the display DPI.
        Me.AutoScaleMode = AutoScaleMode.Dpi
        BackColor = Color.White
        ClientSize = New Size(740, 420)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowIcon = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Automatic Data Check Status"

        Dim titleLabel As Label = New Label()
        titleLabel.AutoSize = True
        titleLabel.Font = New Font("Microsoft Sans Serif", 16.0F, FontStyle.Bold)
        titleLabel.ForeColor = Color.FromArgb(35, 65, 110)
        titleLabel.Location = New Point(18, 14)
        titleLabel.Text = "Automatic Data Check"

        Dim guideLabel As Label = New Label()
        guideLabel.AutoSize = True
        guideLabel.Font = New Font("Microsoft Sans Serif", 9.0F, FontStyle.Regular)
        guideLabel.ForeColor = Color.DimGray
        guideLabel.Location = New Point(20, 49)
        guideLabel.Text = "PMS is checking each configured area. This window shows the current result of every step."

        statusList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        statusList.FullRowSelect = True
        statusList.GridLines = True
        statusList.HeaderStyle = ColumnHeaderStyle.Nonclickable
        statusList.HideSelection = False
        statusList.Location = New Point(18, 78)
        statusList.MultiSelect = False
        statusList.Size = New Size(704, 250)
        statusList.View = View.Details
        ' The three column widths add up to 680, which fits inside the 704-pixel width of the
        ' list.
        statusList.Columns.Add("Check", 205)
        statusList.Columns.Add("Status", 105)
        statusList.Columns.Add("Details", 370)

        checkProgress.Location = New Point(18, 341)
        checkProgress.Size = New Size(704, 18)
        checkProgress.Minimum = 0
        ' Math.Max keeps the maximum at least 1. With no tasks the bar has the range 0..1 and
        ' stays at 0. With 4 tasks, each finished check moves it a quarter of the way.
        checkProgress.Maximum = Math.Max(1, checkTasks.Count)

        summaryLabel.Font = New Font("Microsoft Sans Serif", 9.0F, FontStyle.Bold)
        summaryLabel.ForeColor = Color.FromArgb(35, 65, 110)
        summaryLabel.Location = New Point(18, 374)
        summaryLabel.Size = New Size(585, 25)
        summaryLabel.Text = "Preparing checks..."
        summaryLabel.TextAlign = ContentAlignment.MiddleLeft

        closeButton.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        closeButton.BackColor = Color.White
        ' DialogResult Cancel together with CancelButton makes Esc press this button. When the
        ' form is shown with ShowDialog, setting the DialogResult alone ends it.
        closeButton.DialogResult = DialogResult.Cancel
        closeButton.FlatStyle = FlatStyle.Flat
        closeButton.Location = New Point(622, 371)
        closeButton.Size = New Size(100, 30)
        closeButton.Text = "Close"
        AddHandler closeButton.Click, AddressOf CloseButtonClick
        CancelButton = closeButton

        Controls.Add(titleLabel)
        Controls.Add(guideLabel)
        Controls.Add(statusList)
        Controls.Add(checkProgress)
        Controls.Add(summaryLabel)
        Controls.Add(closeButton)
    End Sub
#End Region

#Region "Events"
    'Description: Starts the check once the status form is visible.
    Protected Overrides Sub OnShown(ByVal e As EventArgs)
        MyBase.OnShown(e)
        If hasStarted Then _
            Return

        hasStarted = True
        ' BeginInvoke queues RunChecks on this form's message queue instead of calling it here.
        ' OnShown therefore returns and the form paints before the first check starts, while the
        ' checks still run on the UI thread.
        BeginInvoke(New MethodInvoker(AddressOf RunChecks))
    End Sub
    'Description: Runs each check in turn and updates its result on this form.
    Private Sub RunChecks()
        ' Every task first gets a Waiting row in task order, so row n of the list belongs to task
        ' n in the second loop.
        statusList.Items.Clear()

        For Each checkTask As DataMaintenanceAutoCheckTask In checkTasks
            Dim waitingItem As ListViewItem = New ListViewItem(checkTask.Name)
            waitingItem.SubItems.Add("Waiting")
            waitingItem.SubItems.Add("")
            statusList.Items.Add(waitingItem)
        Next

        Dim passedCount As Integer
        Dim attentionCount As Integer
        Dim pendingCount As Integer

        For taskIndex As Integer = 0 To checkTasks.Count - 1
            Dim checkTask As DataMaintenanceAutoCheckTask = checkTasks(taskIndex)
            Dim item As ListViewItem = statusList.Items(taskIndex)

            item.SubItems(1).Text = "Checking..."
            item.ForeColor = Color.FromArgb(35, 65, 110)
            statusList.EnsureVisible(taskIndex)
            ' The checks run on the UI thread, so DoEvents lets the Checking... text and its
            ' colour paint before Execute blocks.
            Application.DoEvents()

            Dim result As DataMaintenanceAutoCheckResult
            ' A thrown exception or a Nothing result becomes an Attention result with a message.
            ' One broken check then does not stop the checks after it, and its row still gets a
            ' status.
            Try
                result = checkTask.Execute()
                If result Is Nothing Then _
                    result = DataMaintenanceAutoCheckResult.Attention("The check returned no result.")
            Catch ex As Exception
                result = DataMaintenanceAutoCheckResult.Attention(ex.Message)
            End Try

            item.SubItems(1).Text = result.StatusText
            item.SubItems(2).Text = result.Details

            ' Kind alone chooses the counter and the row colour. Case Else takes Pending, the only
            ' other kind.
            Select Case result.Kind
                Case DataMaintenanceAutoCheckResultKind.Passed
                    passedCount += 1
                    item.ForeColor = Color.FromArgb(0, 120, 55)

                Case DataMaintenanceAutoCheckResultKind.Attention
                    attentionCount += 1
                    item.ForeColor = Color.FromArgb(190, 80, 0)

                Case Else
                    pendingCount += 1
                    item.ForeColor = Color.DimGray
            End Select

            ' taskIndex + 1 counts the finished checks, so after the last of N tasks the bar
            ' reaches N, its maximum.
            checkProgress.Value = taskIndex + 1
            Application.DoEvents()
        Next

        ' For example, 5 passed, 1 attention and 0 pending gives "5 passed | 1 need attention | 0
        ' pending". With no tasks, all three counts are 0.
        summaryLabel.Text = passedCount.ToString() & " passed   |   " &
                            attentionCount.ToString() & " need attention   |   " &
                            pendingCount.ToString() & " pending"
    End Sub
    'Description: Closes the screen after the automatic check has finished.
    Private Sub CloseButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        ' Close also ends a form shown without ShowDialog, where the button's DialogResult would
        ' not close it.
        Close()
    End Sub
#End Region
End Class
#End Region
