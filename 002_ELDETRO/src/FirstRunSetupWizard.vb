' Collects the settings for a first company, its financial year and a first administrator through
' a four-step dialog. All steps are built up front as panels in _pages and stacked in one host;
' ShowPage only toggles which panel is visible. GoNext checks the company and administrator steps
' before moving on, and closes the dialog with Ignore, OK or Cancel depending on the choice and
' the step. SetupData then reads the typed values back out of the live controls. Once the dialog
' is shown, an asynchronous lookup may fill State and PIN, but only if they are still blank.
Imports System.Globalization
Imports System.Text.RegularExpressions

Friend Class FirstRunSetupWizard

    ''' <summary>
    ''' Shared colour palette used by every page builder and by ConfigureButton, so all steps share
    ''' one look.
    ''' </summary>
    Private Shared ReadOnly Accent As Color = Color.FromArgb(37, 99, 235)
    Private Shared ReadOnly AccentDark As Color = Color.FromArgb(29, 78, 216)
    Private Shared ReadOnly Ink As Color = Color.FromArgb(15, 23, 42)
    Private Shared ReadOnly MutedInk As Color = Color.FromArgb(71, 85, 105)
    Private Shared ReadOnly Surface As Color = Color.FromArgb(248, 250, 252)
    Private Shared ReadOnly Border As Color = Color.FromArgb(203, 213, 225)

    ''' <summary>
    ''' Step panels in display order. An item's index is its step number, which must stay in line
    ''' with the titles array in ShowPage and the index checks in GoNext.
    ''' </summary>
    Private ReadOnly _pages As New List(Of Panel)()
    ''' <summary>
    ''' One error provider serves every page. Each Validate method clears it first, so only the
    ''' latest failure shows an icon.
    ''' </summary>
    Private ReadOnly _errors As New ErrorProvider()
    ''' <summary>
    ''' Zero-based index of the visible step, always kept in range by ShowPage.
    ''' </summary>
    Private _pageIndex As Integer

    ''' <summary>
    ''' Builds a fresh data object from the current control values on each read. Text fields are
    ''' trimmed, the State is upper-cased, and the password is taken as typed, just as
    ''' ValidateAdministratorPage measures it.
    ''' </summary>
    Friend ReadOnly Property SetupData As FirstRunSetupData
        Get
            Dim fromDate As Date
            Dim toDate As Date
            ' Uses the same exact dd/MM/yyyy invariant pattern as ValidateCompanyPage, so a date
            ' that passed validation parses the same way here.
            Date.TryParseExact(_fyFrom.Text, "dd/MM/yyyy", CultureInfo.InvariantCulture,
                               DateTimeStyles.None, fromDate)
            Date.TryParseExact(_fyTo.Text, "dd/MM/yyyy", CultureInfo.InvariantCulture,
                               DateTimeStyles.None, toDate)
            Return New FirstRunSetupData With {
                .CompanyName = _companyName.Text.Trim(),
                .DisplayName = _displayName.Text.Trim(),
                .BranchName = _branchName.Text.Trim(),
                .PrincipalName = _principalName.Text.Trim(),
                .OrganisationNature = CStr(_organisationNature.SelectedItem),
                .BusinessType = CStr(_businessType.SelectedItem),
                .StateName = _stateName.Text.Trim().ToUpperInvariant(),
                .PinCode = _pinCode.Text.Trim(),
                .FinancialYearFrom = fromDate,
                .FinancialYearTo = toDate,
                .DemoDataType = CStr(_demoDataType.SelectedItem),
                .AdminUserName = _adminUserName.Text.Trim(),
                .AdminPassword = _adminPassword.Text
            }
        End Get
    End Property

    ''' <summary>
    ''' All layout and page building happens in the constructor, so every input control exists
    ''' before SetupData or any handler can read it.
    ''' </summary>
    Friend Sub New()
        InitializeWizard()
    End Sub

    ''' <summary>
    ''' Sets up the window chrome, header, page host and footer, builds all four pages, seeds the
    ''' default values and then shows the first step.
    ''' </summary>
    Private Sub InitializeWizard()
        Text = "Welcome to PMS"
        Font = New Font("Segoe UI", 9.5!, FontStyle.Regular)
        BackColor = Surface
        ForeColor = Ink
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(860, 620)
        MinimumSize = New Size(876, 659)
        ' Enter triggers Next (and so validation), and Escape triggers Cancel.
        AcceptButton = _nextButton
        CancelButton = _cancelButton

        Dim header As New Panel With {.Dock = DockStyle.Top, .Height = 88, .BackColor = Color.White,
                                      .Padding = New Padding(28, 16, 28, 12)}
        Dim headerAccent As New Panel With {.Dock = DockStyle.Left, .Width = 5, .BackColor = Accent}
        _stepLabel.AutoSize = True
        _stepLabel.Location = New Point(30, 15)
        _stepLabel.Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold)
        _stepLabel.ForeColor = Accent
        _pageTitle.AutoSize = True
        _pageTitle.Location = New Point(27, 37)
        _pageTitle.Font = New Font("Segoe UI Semibold", 20.0!, FontStyle.Bold)
        _pageTitle.ForeColor = Ink
        header.Controls.Add(headerAccent)
        header.Controls.Add(_stepLabel)
        header.Controls.Add(_pageTitle)

        _pageHost.Dock = DockStyle.Fill
        _pageHost.BackColor = Surface
        _pageHost.Padding = New Padding(28, 20, 28, 20)

        Dim footer As New Panel With {.Dock = DockStyle.Bottom, .Height = 70, .BackColor = Color.White,
                                      .Padding = New Padding(24, 14, 24, 14)}
        Dim buttonPanel As New FlowLayoutPanel With {
            .Dock = DockStyle.Right,
            .AutoSize = True,
            .FlowDirection = FlowDirection.LeftToRight,
            .WrapContents = False
        }
        ' Next is the only primary-styled button. Cancel, Back and Next are added left to right,
        ' so Next ends up rightmost in the right-docked flow panel.
        ConfigureButton(_cancelButton, "Cancel", False)
        ConfigureButton(_backButton, "Back", False)
        ConfigureButton(_nextButton, "Next", True)
        AddHandler _cancelButton.Click, AddressOf CancelWizard
        AddHandler _backButton.Click, AddressOf GoBack
        AddHandler _nextButton.Click, AddressOf GoNext
        buttonPanel.Controls.Add(_cancelButton)
        buttonPanel.Controls.Add(_backButton)
        buttonPanel.Controls.Add(_nextButton)
        footer.Controls.Add(buttonPanel)

        ' The Fill-docked host is added before the footer and header. Docking is laid out in
        ' reverse z-order, so the host gets the space left after the top and bottom bars are
        ' placed.
        Controls.Add(_pageHost)
        Controls.Add(footer)
        Controls.Add(header)

        ' The order of these calls fixes the step numbers: welcome 0, company 1, administrator 2,
        ' review 3.
        _pages.Add(BuildWelcomePage())
        _pages.Add(BuildCompanyPage())
        _pages.Add(BuildAdministratorPage())
        _pages.Add(BuildReviewPage())
        ' Every page fills the host and starts hidden. ShowPage later makes exactly one of them
        ' visible.
        For Each pageItem As Panel In _pages
            pageItem.Dock = DockStyle.Fill
            pageItem.Visible = False
            _pageHost.Controls.Add(pageItem)
        Next

        ' Seeds the financial-year boxes with the period that contains today, formatted in the
        ' same pattern that validation and SetupData parse.
        Dim yearValue As FirstRunFinancialYear =
            FirstRunSetupDefaults.GetFinancialYear(Date.Today)
        _fyFrom.Text = yearValue.FromDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        _fyTo.Text = yearValue.ToDate.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture)
        _adminUserName.Text = "Administrator"

        ' Shows step 1 before the dialog appears, so the header text and button states are correct
        ' from the first paint.
        ShowPage(0)
        ' The location lookup waits for Shown rather than running in the constructor. This way the
        ' window handle exists when the awaited result comes back to update labels.
        AddHandler Shown, AddressOf WizardShown
    End Sub

    ''' <summary>
    ''' First step. Its only input is the choice between the guided path and leaving the wizard.
    ''' </summary>
    Private Function BuildWelcomePage() As Panel
        Dim page As New Panel With {.BackColor = Surface}
        Dim intro As New Label With {
            .AutoSize = False,
            .Location = New Point(16, 8),
            .Size = New Size(760, 58),
            .Font = New Font("Segoe UI", 11.0!),
            .ForeColor = MutedInk,
            .Text = "This short setup creates your first company, financial year, and administrator. You can review every value before PMS saves anything."
        }
        Dim choiceCard As New Panel With {
            .Location = New Point(16, 82),
            .Size = New Size(760, 232),
            .BackColor = Color.White,
            .BorderStyle = BorderStyle.FixedSingle,
            .Padding = New Padding(24)
        }
        ' Checked by default, so pressing Next without changing anything continues the guided
        ' setup.
        _newUserRadio = New RadioButton With {
            .Location = New Point(24, 30),
            .Size = New Size(680, 34),
            .Font = New Font("Segoe UI Semibold", 12.0!, FontStyle.Bold),
            .ForeColor = Ink,
            .Text = "I am new to PMS — guide me",
            .Checked = True
        }
        Dim newHelp As New Label With {
            .Location = New Point(50, 68),
            .Size = New Size(650, 42),
            .ForeColor = MutedInk,
            .Text = "Recommended for a first installation. PMS suggests safe defaults, and you remain in control of every field."
        }
        ' When this option is checked, GoNext on step 0 closes the dialog with DialogResult.Ignore
        ' instead of advancing.
        _experiencedRadio = New RadioButton With {
            .Location = New Point(24, 132),
            .Size = New Size(680, 34),
            .Font = New Font("Segoe UI Semibold", 12.0!, FontStyle.Bold),
            .ForeColor = Ink,
            .Text = "I already use PMS — keep the standard workflow"
        }
        Dim experiencedHelp As New Label With {
            .Location = New Point(50, 170),
            .Size = New Size(650, 42),
            .ForeColor = MutedInk,
            .Text = "Closes this guide and leaves the normal company screen unchanged."
        }
        choiceCard.Controls.Add(_newUserRadio)
        choiceCard.Controls.Add(newHelp)
        choiceCard.Controls.Add(_experiencedRadio)
        choiceCard.Controls.Add(experiencedHelp)
        page.Controls.Add(intro)
        page.Controls.Add(choiceCard)
        Return page
    End Function

    ''' <summary>
    ''' Company step: a 4-column grid where columns 0 and 2 hold labels and columns 1 and 3 hold
    ''' inputs. That gives two fields per row over rows 0 to 5, plus a full-width status row 6.
    ''' </summary>
    Private Function BuildCompanyPage() As Panel
        Dim page As New Panel With {.BackColor = Surface, .AutoScroll = True}
        Dim table As New TableLayoutPanel With {
            .Location = New Point(8, 0),
            .Size = New Size(780, 425),
            .BackColor = Color.White,
            .CellBorderStyle = TableLayoutPanelCellBorderStyle.None,
            .ColumnCount = 4,
            .RowCount = 7,
            .Padding = New Padding(22, 16, 22, 8)
        }
        ' Label columns keep a fixed width, and the two input columns split the remaining width
        ' 50/50.
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 138))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 138))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 50))
        ' Rows 0 to 5 are fixed at 54 pixels each. The last row takes whatever height is left, for
        ' the location status text.
        For row As Integer = 0 To 5
            table.RowStyles.Add(New RowStyle(SizeType.Absolute, 54))
        Next
        table.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

        ' MaxLength caps what the user can type, for example 6 for the PIN and 30 for State.
        _companyName = MakeTextBox(60)
        _displayName = MakeTextBox(30)
        _branchName = MakeTextBox(60)
        _principalName = MakeTextBox(50)
        _organisationNature = MakeCombo({"PROPRIETORSHIP", "PARTNERSHIP", "PVTLTD", "LIMITED",
                                         "SOCIETY", "NGO", "OTHER"})
        _businessType = MakeCombo(FirstRunSectorNames())
        _stateName = MakeTextBox(30)
        _pinCode = MakeTextBox(6)
        _fyFrom = MakeDateBox()
        _fyTo = MakeDateBox()
        _demoDataType = MakeCombo({"No demo data", "General business demo", "Pharma wholesale demo",
                                   "Pharma retail demo", "FMCG distribution demo",
                                   "Manufacturing demo"})

        ' AddField places the label at the given column and the input at the next one, so column 2
        ' puts the label in column 2 and the input in column 3.
        AddField(table, 0, 0, "Company name *", _companyName)
        AddField(table, 2, 0, "Display name", _displayName)
        AddField(table, 0, 1, "Branch name *", _branchName)
        AddField(table, 2, 1, "Principal name", _principalName)
        AddField(table, 0, 2, "Organisation type", _organisationNature)
        AddField(table, 2, 2, "Business type", _businessType)
        AddField(table, 0, 3, "State *", _stateName)
        AddField(table, 2, 3, "PIN code", _pinCode)
        AddField(table, 0, 4, "FY starts *", _fyFrom)
        AddField(table, 2, 4, "FY ends *", _fyTo)
        AddField(table, 0, 5, "Demo data", _demoDataType)

        Dim demoPanel As New FlowLayoutPanel With {.Dock = DockStyle.Fill,
                                                   .FlowDirection = FlowDirection.LeftToRight,
                                                   .WrapContents = False,
                                                   .Padding = New Padding(0, 5, 0, 0)}
        ' The button is created disabled and has no click handler, so choosing a demo type here
        ' only records a preference for SetupData.
        Dim downloadButton As New Button With {
            .Text = "Download demo data",
            .AutoSize = True,
            .Height = 32,
            .Enabled = False,
            .FlatStyle = FlatStyle.Flat
        }
        downloadButton.FlatAppearance.BorderColor = Border
        Dim sourceLabel As New Label With {
            .AutoSize = True,
            .Padding = New Padding(8, 7, 0, 0),
            .ForeColor = MutedInk,
            .Text = "Source will be enabled when configured."
        }
        demoPanel.Controls.Add(downloadButton)
        demoPanel.Controls.Add(sourceLabel)
        table.Controls.Add(demoPanel, 3, 5)

        ' Spans all four columns of row 6. BeginLocationSuggestion rewrites this text as the
        ' lookup progresses.
        _locationStatus = New Label With {
            .Dock = DockStyle.Fill,
            .AutoSize = False,
            .ForeColor = MutedInk,
            .TextAlign = ContentAlignment.MiddleLeft,
            .Text = "State and PIN are optional suggestions. You can always change them."
        }
        table.SetColumnSpan(_locationStatus, 4)
        table.Controls.Add(_locationStatus, 0, 6)

        ' On leaving the company name, it is copied into display name and branch name, but only
        ' into whichever of those is still blank, so text the user typed is never overwritten.
        AddHandler _companyName.Leave,
            Sub()
                If String.IsNullOrWhiteSpace(_displayName.Text) Then _displayName.Text = _companyName.Text
                If String.IsNullOrWhiteSpace(_branchName.Text) Then _branchName.Text = _companyName.Text
            End Sub

        page.Controls.Add(table)
        Return page
    End Function

    ''' <summary>
    ''' Administrator step: a 2-column grid for username, password and confirmation, with a
    ''' show-password check box in the last row.
    ''' </summary>
    Private Function BuildAdministratorPage() As Panel
        Dim page As New Panel With {.BackColor = Surface}
        Dim intro As New Label With {
            .Location = New Point(16, 4),
            .Size = New Size(760, 50),
            .ForeColor = MutedInk,
            .Text = "Create the administrator who will sign in first. This user receives the existing PMS Admin group; no permissions model is changed."
        }
        Dim table As New TableLayoutPanel With {
            .Location = New Point(16, 64),
            .Size = New Size(760, 245),
            .BackColor = Color.White,
            .ColumnCount = 2,
            .RowCount = 4,
            .Padding = New Padding(28, 20, 28, 20)
        }
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Absolute, 180))
        table.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, 100))
        table.RowStyles.Add(New RowStyle(SizeType.Absolute, 52))
        table.RowStyles.Add(New RowStyle(SizeType.Absolute, 52))
        table.RowStyles.Add(New RowStyle(SizeType.Absolute, 52))
        table.RowStyles.Add(New RowStyle(SizeType.Percent, 100))

        _adminUserName = MakeTextBox(20)
        ' Both password boxes allow up to 255 characters. ValidateAdministratorPage enforces the
        ' minimum length.
        _adminPassword = MakeTextBox(255)
        _adminConfirmPassword = MakeTextBox(255)
        _adminPassword.UseSystemPasswordChar = True
        _adminConfirmPassword.UseSystemPasswordChar = True
        AddField(table, 0, 0, "Administrator username *", _adminUserName)
        AddField(table, 0, 1, "Password *", _adminPassword)
        AddField(table, 0, 2, "Confirm password *", _adminConfirmPassword)

        Dim showPassword As New CheckBox With {.AutoSize = True, .Text = "Show password",
                                               .ForeColor = MutedInk, .Padding = New Padding(0, 6, 0, 0)}
        ' Toggles masking on both password boxes together, so the confirmation field always
        ' matches the main field's visibility.
        AddHandler showPassword.CheckedChanged,
            Sub()
                _adminPassword.UseSystemPasswordChar = Not showPassword.Checked
                _adminConfirmPassword.UseSystemPasswordChar = Not showPassword.Checked
            End Sub
        table.Controls.Add(showPassword, 1, 3)

        page.Controls.Add(intro)
        page.Controls.Add(table)
        Return page
    End Function

    ''' <summary>
    ''' Final step: a read-only summary label that RefreshReview fills each time this step is shown.
    ''' </summary>
    Private Function BuildReviewPage() As Panel
        Dim page As New Panel With {.BackColor = Surface}
        Dim intro As New Label With {
            .Location = New Point(16, 4),
            .Size = New Size(760, 45),
            .ForeColor = MutedInk,
            .Text = "Check the summary. Finish opens the existing company form with these values filled in, so you still have final control before saving."
        }
        Dim reviewCard As New Panel With {
            .Location = New Point(16, 58),
            .Size = New Size(760, 330),
            .BackColor = Color.White,
            .BorderStyle = BorderStyle.FixedSingle,
            .Padding = New Padding(26)
        }
        ' AutoEllipsis cuts off long text with an ellipsis instead of letting it overflow the
        ' fixed-size card.
        _reviewText = New Label With {.Dock = DockStyle.Fill, .Font = New Font("Segoe UI", 10.5!),
                                      .ForeColor = Ink, .AutoEllipsis = True}
        reviewCard.Controls.Add(_reviewText)
        page.Controls.Add(intro)
        page.Controls.Add(reviewCard)
        Return page
    End Function

    ''' <summary>
    ''' Starts the fire-and-forget location lookup. The Async Sub returns at its first Await, so
    ''' showing the dialog is not delayed.
    ''' </summary>
    Private Sub WizardShown(sender As Object, e As EventArgs)
        BeginLocationSuggestion()
    End Sub

    ''' <summary>
    ''' The only place that changes _pageIndex. It updates visibility, header text and button state,
    ''' and refreshes the summary when the last step is reached.
    ''' </summary>
    Private Sub ShowPage(index As Integer)
        ' Clamps the index into 0 to Count-1. For example, with 4 pages, 5 becomes 3 and -1
        ' becomes 0.
        _pageIndex = Math.Max(0, Math.Min(index, _pages.Count - 1))
        For pageNumber As Integer = 0 To _pages.Count - 1
            _pages(pageNumber).Visible = (pageNumber = _pageIndex)
        Next
        ' Titles are indexed by _pageIndex, so this array needs one entry per page, in the same
        ' order as _pages.
        Dim titles() As String = {"Let’s get started", "Tell us about your company",
                                  "Create your administrator", "Review your setup"}
        ' Shown as one-based, so index 1 of 4 pages reads "STEP 2 OF 4".
        _stepLabel.Text = "FIRST-TIME SETUP  •  STEP " & (_pageIndex + 1).ToString() &
                          " OF " & _pages.Count.ToString()
        _pageTitle.Text = titles(_pageIndex)
        ' Back is disabled on the first step. On the last step the Next button reads Finish.
        _backButton.Enabled = _pageIndex > 0
        _nextButton.Text = If(_pageIndex = _pages.Count - 1, "Finish", "Next")
        ' The summary is rebuilt on every arrival at the review step, so edits made after going
        ' Back show up on return.
        If _pageIndex = _pages.Count - 1 Then RefreshReview()
    End Sub

    ''' <summary>
    ''' Going back never validates, so the user can leave a half-filled step and return to it later.
    ''' </summary>
    Private Sub GoBack(sender As Object, e As EventArgs)
        If _pageIndex > 0 Then ShowPage(_pageIndex - 1)
    End Sub

    ''' <summary>
    ''' The branches are checked in order. Step 0 with the experienced option exits with Ignore.
    ''' Steps 1 and 2 must pass validation. Any other non-final step advances. Only the final step
    ''' returns OK.
    ''' </summary>
    Private Sub GoNext(sender As Object, e As EventArgs)
        If _pageIndex = 0 AndAlso _experiencedRadio.Checked Then
            DialogResult = DialogResult.Ignore
            Close()
        ElseIf _pageIndex = 1 AndAlso Not ValidateCompanyPage() Then
            Exit Sub
        ElseIf _pageIndex = 2 AndAlso Not ValidateAdministratorPage() Then
            Exit Sub
        ElseIf _pageIndex < _pages.Count - 1 Then
            ShowPage(_pageIndex + 1)
        Else
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Explicit Cancel result, matching the Escape key that is bound through CancelButton.
    ''' </summary>
    Private Sub CancelWizard(sender As Object, e As EventArgs)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Stops at the first failure, checking company name, branch, State, PIN, then both dates and
    ''' their order. So only one message is shown per attempt.
    ''' </summary>
    Private Function ValidateCompanyPage() As Boolean
        _errors.Clear()
        If String.IsNullOrWhiteSpace(_companyName.Text) Then
            Return ValidationFailure(_companyName, "Enter your company name.")
        ElseIf String.IsNullOrWhiteSpace(_branchName.Text) Then
            Return ValidationFailure(_branchName, "Enter the branch name that PMS should display.")
        ElseIf String.IsNullOrWhiteSpace(_stateName.Text) Then
            Return ValidationFailure(_stateName, "Enter or verify the State.")
        ElseIf _pinCode.Text.Trim().Length > 0 AndAlso Not Regex.IsMatch(_pinCode.Text.Trim(), "^\d{6}$") Then
            Return ValidationFailure(_pinCode, "PIN code must contain 6 digits.")
        Else
            ' The masked box shows blanks for unfilled positions, so a partly typed date does not
            ' fit dd/MM/yyyy and fails here.
            Dim fromDate As Date
            If Not Date.TryParseExact(_fyFrom.Text, "dd/MM/yyyy", CultureInfo.InvariantCulture,
                                      DateTimeStyles.None, fromDate) Then Return ValidationFailure(_fyFrom, "Enter a valid financial-year start date.")
            Dim toDate As Date
            If Not Date.TryParseExact(_fyTo.Text, "dd/MM/yyyy", CultureInfo.InvariantCulture,
                                      DateTimeStyles.None, toDate) Then Return ValidationFailure(_fyTo, "Enter a valid financial-year end date.")
            ' The end must be strictly after the start. Equal dates are rejected along with
            ' earlier ones.
            If toDate <= fromDate Then Return ValidationFailure(_fyTo, "Financial-year end must be after its start.")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Checks are ordered as username shape, reserved names, password length, then confirmation
    ''' match. The first failure stops the check.
    ''' </summary>
    Private Function ValidateAdministratorPage() As Boolean
        _errors.Clear()
        Dim userName As String = _adminUserName.Text.Trim()
        ' One leading letter plus 2 to 19 more letters, digits, dots, underscores, spaces or
        ' hyphens gives 3 to 20 characters. For example, "Al" fails and "A.b" passes.
        If Not Regex.IsMatch(userName, "^[A-Za-z][A-Za-z0-9._ -]{2,19}$") Then
            Return ValidationFailure(_adminUserName, "Use 3–20 characters and begin the username with a letter.")
        ElseIf userName.ToUpperInvariant() = "ENTRY" OrElse userName.ToUpperInvariant() = "ACCOUNT" OrElse
               userName.ToUpperInvariant() = "FINAL" OrElse userName.ToUpperInvariant() = "PROGRAMMER" Then
            ' The reserved-name comparison uses the upper-cased trimmed name, so any letter case
            ' of those names is rejected.
            Return ValidationFailure(_adminUserName, "That username is reserved by PMS. Choose another name.")
        ElseIf _adminPassword.Text.Length < 6 Then
            Return ValidationFailure(_adminPassword, "Use a password with at least 6 characters.")
        ElseIf _adminPassword.Text <> _adminConfirmPassword.Text Then
            Return ValidationFailure(_adminConfirmPassword, "The two passwords do not match.")
        End If
        Return True
    End Function

    ''' <summary>
    ''' Marks the control with an error icon, shows the message, moves focus to the field and
    ''' returns False, so callers can write Return ValidationFailure(...) in a single step.
    ''' </summary>
    Private Function ValidationFailure(control As Control, message As String) As Boolean
        _errors.SetError(control, message)
        MessageBox.Show(Me, message, "First-time setup", MessageBoxButtons.OK,
                        MessageBoxIcon.Information)
        control.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Builds the summary from the same control values SetupData reads. The password is never shown
    ''' and always appears as a fixed run of bullets, whatever its length.
    ''' </summary>
    Private Sub RefreshReview()
        Dim demoText As String = CStr(_demoDataType.SelectedItem)
        ' Any choice other than the no-demo option gets a note that nothing will be downloaded
        ' yet, which matches the disabled download button.
        If Not String.Equals(demoText, "No demo data", StringComparison.OrdinalIgnoreCase) Then
            demoText &= " (selected for future download; no data will be downloaded yet)"
        End If
        _reviewText.Text =
            "Company" & Environment.NewLine &
            "  Company name: " & _companyName.Text.Trim() & Environment.NewLine &
            "  Display name: " & _displayName.Text.Trim() & Environment.NewLine &
            "  Branch name: " & _branchName.Text.Trim() & Environment.NewLine &
            "  Principal: " & If(String.IsNullOrWhiteSpace(_principalName.Text), "Not entered",
                                  _principalName.Text.Trim()) & Environment.NewLine &
            "  Type: " & CStr(_organisationNature.SelectedItem) & "  •  " &
            CStr(_businessType.SelectedItem) & Environment.NewLine & Environment.NewLine &
            "Location and financial year" & Environment.NewLine &
            "  " & _stateName.Text.Trim() & If(String.IsNullOrWhiteSpace(_pinCode.Text),
                                              "", " - " & _pinCode.Text.Trim()) & Environment.NewLine &
            "  " & _fyFrom.Text & " to " & _fyTo.Text & Environment.NewLine & Environment.NewLine &
            "First administrator" & Environment.NewLine &
            "  Username: " & _adminUserName.Text.Trim() & Environment.NewLine &
            "  Password: ••••••••" & Environment.NewLine & Environment.NewLine &
            "Demo data" & Environment.NewLine & "  " & demoText
    End Sub

    ''' <summary>
    ''' Applies the shared size, margin and font. The primary flag picks an accent fill with white
    ''' text, or a white fill with a neutral border.
    ''' </summary>
    Private Shared Sub ConfigureButton(button As Button, text As String, primary As Boolean)
        button.Text = text
        button.Size = New Size(112, 40)
        button.Margin = New Padding(8, 0, 0, 0)
        button.FlatStyle = FlatStyle.Flat
        button.Font = New Font("Segoe UI Semibold", 9.5!, FontStyle.Bold)
        If primary Then
            button.BackColor = Accent
            button.ForeColor = Color.White
            button.FlatAppearance.BorderColor = Accent
        Else
            button.BackColor = Color.White
            button.ForeColor = Ink
            button.FlatAppearance.BorderColor = Border
        End If
    End Sub

    ''' <summary>
    ''' Shared text-box factory. Filling the cell and the common margin keep all inputs aligned in
    ''' the grids.
    ''' </summary>
    Private Shared Function MakeTextBox(maxLength As Integer) As TextBox
        Return New TextBox With {.Dock = DockStyle.Fill, .MaxLength = maxLength,
                                 .Font = New Font("Segoe UI", 10.0!), .Margin = New Padding(0, 7, 14, 8)}
    End Function

    ''' <summary>
    ''' The mask accepts digits only, with the slashes fixed. A space prompt character makes the
    ''' empty box show blanks instead of the default prompt.
    ''' </summary>
    Private Shared Function MakeDateBox() As MaskedTextBox
        Return New MaskedTextBox("00/00/0000") With {.Dock = DockStyle.Fill, .PromptChar = " "c,
                                                     .Font = New Font("Segoe UI", 10.0!), .Margin = New Padding(0, 7, 14, 8)}
    End Function

    ''' <summary>
    ''' DropDownList stops free typing, and the first item is preselected when there is one. So
    ''' SelectedItem is a listed value from the start, and SetupData and RefreshReview can read it
    ''' without a null check.
    ''' </summary>
    Private Shared Function MakeCombo(choices As IEnumerable(Of String)) As ComboBox
        Dim combo As New ComboBox With {.Dock = DockStyle.Fill,
                                        .DropDownStyle = ComboBoxStyle.DropDownList,
                                        .Font = New Font("Segoe UI", 10.0!),
                                        .Margin = New Padding(0, 7, 14, 8)}
        For Each choice As String In choices
            combo.Items.Add(choice)
        Next
        ' Skipped for an empty list, since setting SelectedIndex 0 with no items would throw.
        If combo.Items.Count > 0 Then combo.SelectedIndex = 0
        Return combo
    End Function

    ''' <summary>
    ''' Adds a label and its input as a pair in adjacent columns of one row. The caller must pass an
    ''' even label column with a free column to its right.
    ''' </summary>
    Private Shared Sub AddField(table As TableLayoutPanel, column As Integer, row As Integer,
                                labelText As String, input As Control)
        Dim label As New Label With {.Text = labelText, .Dock = DockStyle.Fill,
                                     .TextAlign = ContentAlignment.MiddleLeft,
                                     .ForeColor = Ink, .Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold),
                                     .Margin = New Padding(0, 0, 8, 0)}
        table.Controls.Add(label, column, row)
        table.Controls.Add(input, column + 1, row)
    End Sub

    ''' <summary>
    ''' Options for the business-type combo, shown in this order. The first one becomes the default
    ''' selection.
    ''' </summary>
    Private Shared Function FirstRunSectorNames() As String()
        Return {"GENERAL", "PHARMA WHOLESALE STOCKIST", "PHARMA DISTRIBUTION",
            "PHARMA MANUFACTURE", "PHARMA RETAIL", "PHARMA SEMI WHOLESALE", "FMCG",
            "FMCG CNF", "FMCG COUNTER", "FMCG DISTRIBUTOR", "FMCG WHOLESALE",
            "BOOK STORE", "CONSTRUCTION", "CROCKERY", "ELECTRONICS", "GATE PASS",
            "HARDWARE", "ICE CREAM & MILK PARLER", "LUBRICANTS", "MILK BOOTH",
            "MISCELLANEOUS & GIFT STORE", "MOBILES", "PAINTS", "CLOTH",
            "READY MADE GARMENTS", "SHOE SHOW ROOM", "SPARE PARTS", "STATIONARY",
            "SUPER STORE", "TILES"}
    End Function

    ''' <summary>
    ''' Snapshots State and PIN before awaiting, so the result only fills a field the user has
    ''' neither typed into nor changed during the lookup.
    ''' </summary>
    Private Async Sub BeginLocationSuggestion()
        Dim stateBefore As String = _stateName.Text
        Dim pinBefore As String = _pinCode.Text
        _locationStatus.Text = "Checking for optional State and PIN suggestions..."
        Dim suggestion As FirstRunLocationSuggestion =
            Await FirstRunSetupDefaults.TryGetIndianLocationAsync()
        ' The await can finish after the dialog is closed, so this returns early rather than
        ' touching disposed controls.
        If IsDisposed OrElse Not IsHandleCreated Then Exit Sub
        ' A Nothing result means no suggestion. The fields are left as they are and the user is
        ' asked to type them.
        If suggestion Is Nothing Then
            _locationStatus.Text = "Location could not be suggested. Please enter State and PIN manually."
            Exit Sub
        End If
        ' Both conditions must hold: the value is unchanged since the snapshot, and it is still
        ' blank. A State typed while the lookup ran is therefore kept.
        If _stateName.Text = stateBefore AndAlso String.IsNullOrWhiteSpace(_stateName.Text) Then
            _stateName.Text = suggestion.StateName
        End If
        If _pinCode.Text = pinBefore AndAlso String.IsNullOrWhiteSpace(_pinCode.Text) Then
            _pinCode.Text = suggestion.PinCode
        End If
        ' Reported as a suggestion only. ValidateCompanyPage still checks the filled values when
        ' the user presses Next.
        _locationStatus.Text = "Suggested from your internet location. Please verify before continuing."
    End Sub

End Class
