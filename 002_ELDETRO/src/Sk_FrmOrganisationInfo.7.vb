' Handles the toggle that uploads or removes the second bank's QR image. When a new company is
' being created, it also adds a tab for the first administrator login and an optional demo-data
' choice, and fills in default financial-year dates. Setup data handed in through
' ApplyFirstRunSetup is only stored at first; ApplyPendingFirstRunSetup later copies it into the
' form's fields, once. The controls of the setup tab live in fields that EnsureInitialSetupTab
' creates, so the methods that read them call it first. TryCreateInitialAdministrator checks those
' fields again and writes operator rows into the company database inside a single transaction.
Imports System.Data.OleDb
Imports System.IO
Imports System.Drawing
Imports DateFormatDll.Module1
Imports PmsGuidSourceNet4v2
Imports System.Text.RegularExpressions
Partial Friend Class Sk_FrmOrganisationInfo
	Inherits System.Windows.Forms.Form

	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents Command5 As System.Windows.Forms.Button

    ''' <summary>
    ''' The caption names the next action. UPLOAD hands off to the double-click handler, and REMOVE
    ''' clears both image controls and then recomputes the caption. Because of On Error Resume Next,
    ''' a failing step is skipped and the remaining steps still run.
    ''' </summary>
    Private Sub BtnScndBankInfo_Click(sender As Object, e As EventArgs) Handles BtnScndBankInfo.Click
        On Error Resume Next

        Select Case BtnScndBankInfo.Text
            Case "UPLOAD"
                Call Picture2_DoubleClick(Picture2, New System.EventArgs())
            Case "REMOVE"
                Picture2.BackgroundImageLayout = ImageLayout.None
                Picture2.BackgroundImage = Nothing
                PicScndQrCodeBank.Image = Nothing
                ' When an existing record is being modified, the current path is copied into
                ' TxtRemoveScndQrCode. This happens only when the path is non-blank and that box
                ' already holds text; an empty box stays empty.
                If Command4.Text = "&Modify" Then
                    If Not TxtScndQrCodePath.Text.Trim = "" Then
                        If TxtRemoveScndQrCode.Text.Trim.Length > 0 Then
                            TxtRemoveScndQrCode.Text = TxtScndQrCodePath.Text
                        End If
                    End If
                End If

                ' These lines clear TxtScndQrCodePath so that it matches the picture boxes that
                ' were just emptied.
                If Val(Picture2.BackgroundImage) = 0 Then TxtScndQrCodePath.Text = ""
                If Val(PicScndQrCodeBank.Image) = 0 Then TxtScndQrCodePath.Text = ""

                ' The caption is taken from the picture's state, so after a removal it goes back
                ' to UPLOAD.
                If IsNothing(PicScndQrCodeBank.Image) Then
                    BtnScndBankInfo.Text = "UPLOAD"
                Else
                    BtnScndBankInfo.Text = "REMOVE"
                End If

        End Select
    End Sub

    ''' <summary>
    ''' The same caption drives the double-click. On UPLOAD it passes the form and Picture2 to
    ''' SecondBankInformationQrUpload. On REMOVE it clears the images and the path as the button
    ''' does, but it skips the modify-mode copy and leaves the caption unchanged.
    ''' </summary>
    Private Sub Picture2_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Picture2.DoubleClick
        On Error Resume Next

        If BtnScndBankInfo.Text = "UPLOAD" Then
            SecondBankInformationQrUpload(Me, Picture2, Nothing)
        ElseIf BtnScndBankInfo.Text = "REMOVE" Then
            Picture2.BackgroundImageLayout = ImageLayout.None
            Picture2.BackgroundImage = Nothing
            PicScndQrCodeBank.Image = Nothing
            If Val(Picture2.BackgroundImage) = 0 Then TxtScndQrCodePath.Text = ""
            If IsNothing(PicScndQrCodeBank.Image) Then TxtScndQrCodePath.Text = ""
        End If

    End Sub

    ''' <summary>
    ''' Mnemonic ampersands and spaces are removed and case is ignored, so "&amp;Accept" counts as
    ''' new-company mode and "&amp;Modify" does not.
    ''' </summary>
    Private Function IsNewCompanyCreation() As Boolean
        Return String.Equals(Command4.Text.Replace("&", "").Trim(), "Accept", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The flag is set before any other work, so the body runs once per form instance. In edit mode
    ''' the setup tab is taken out. In new-company mode, an administrator requirement already set by
    ''' ApplyFirstRunSetup is kept; otherwise an empty installation decides it.
    ''' </summary>
    Private Sub ConfigureInitialSetupForCurrentMode()
        If _initialSetupConfigured Then Exit Sub
        _initialSetupConfigured = True

        If Not IsNewCompanyCreation() Then
            If _initialSetupTab IsNot Nothing AndAlso SSTab1.TabPages.Contains(_initialSetupTab) Then
                SSTab1.TabPages.Remove(_initialSetupTab)
            End If
            Exit Sub
        End If

        ' The flag must be settled before EnsureInitialSetupTab runs, because that method writes
        ' help text based on it.
        If Not _requireInitialAdministrator Then _requireInitialAdministrator = IsInstallationEmpty()
        EnsureInitialSetupTab()
        ApplyCurrentFinancialYearDefaults()
        BeginLocationSuggestion()
    End Sub

    ''' <summary>
    ''' Queries the Master table of the master database under WArea. It returns True only when the
    ''' query gives back a table with zero rows. A null table or any exception gives False, so a
    ''' read failure never makes an administrator mandatory.
    ''' </summary>
    Private Function IsInstallationEmpty() As Boolean
        Try
            Dim companyDb As String = Path.Combine(WArea, MasterFile & ".accdb")
            Dim existingCompanies As DataTable = pmsFillDataTable("SELECT Companyno FROM Master", Sk_ModCompanyInfo.Sk_GetConStr(companyDb))
            Return existingCompanies IsNot Nothing AndAlso existingCompanies.Rows.Count = 0
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The tab is built only once. Later calls put it back if ConfigureInitialSetupForCurrentMode
    ''' removed it, and they refresh the help text. The _admin* and _demo* fields are first assigned
    ''' here.
    ''' </summary>
    Private Sub EnsureInitialSetupTab()
        If _initialSetupTab IsNot Nothing Then
            If Not SSTab1.TabPages.Contains(_initialSetupTab) Then SSTab1.TabPages.Add(_initialSetupTab)
            UpdateInitialSetupHelpText()
            Exit Sub
        End If

        _initialSetupTab = New TabPage("Login & demo") With {
            .BackColor = Color.FromArgb(248, 250, 252),
            .Padding = New Padding(18)
        }

        Dim heading = New Label With {
            .AutoSize = True,
            .Location = New Point(20, 18),
            .Font = New Font("Segoe UI Semibold", 15.0!, FontStyle.Bold),
            .ForeColor = Color.FromArgb(15, 23, 42),
            .Text = "Initial login and optional demo data"
        }

        ' The Name lets UpdateInitialSetupHelpText find this label by key. Its text is left empty
        ' here and filled in by that method.
        Dim helpText = New Label With {
            .Name = "InitialSetupHelp",
            .Location = New Point(22, 52),
            .Size = New Size(700, 42),
            .Font = New Font("Segoe UI", 9.5!),
            .ForeColor = Color.FromArgb(71, 85, 105)
        }

        Dim loginGroup = New GroupBox With {
            .Text = "Administrator login",
            .Location = New Point(22, 104),
            .Size = New Size(706, 150),
            .Font = New Font("Segoe UI Semibold", 9.5!, FontStyle.Bold),
            .ForeColor = Color.FromArgb(15, 23, 42),
            .BackColor = Color.White
        }

        ' A MaxLength of 20 matches the upper limit of the username regex and the size of the
        ' username parameter. A MaxLength of 255 matches the size of the password parameter.
        _adminUserName = New TextBox With {.Location = New Point(170, 30), .Size = New Size(238, 25), .MaxLength = 20, .Font = New Font("Segoe UI", 10.0!)}
        _adminPassword = New TextBox With {.Location = New Point(170, 66), .Size = New Size(238, 25), .MaxLength = 255, .UseSystemPasswordChar = True, .Font = New Font("Segoe UI", 10.0!)}
        _adminConfirmPassword = New TextBox With {.Location = New Point(170, 102), .Size = New Size(238, 25), .MaxLength = 255, .UseSystemPasswordChar = True, .Font = New Font("Segoe UI", 10.0!)}

        Dim userNameLabel = New Label With {.Text = "Username", .Location = New Point(24, 33), .AutoSize = True}
        Dim passwordLabel = New Label With {.Text = "Password", .Location = New Point(24, 69), .AutoSize = True}
        Dim confirmLabel = New Label With {.Text = "Confirm password", .Location = New Point(24, 105), .AutoSize = True}
        Dim showPassword = New CheckBox With {.Text = "Show password", .Location = New Point(430, 69), .AutoSize = True, .Font = New Font("Segoe UI", 9.0!)}

        ' When the box is checked, PasswordChar becomes NullChar and the text shows in plain form;
        ' when unchecked, it becomes U+25CF. UseSystemPasswordChar is turned off so that
        ' PasswordChar takes effect.
        AddHandler showPassword.CheckedChanged, Sub()
                                                    Dim masked = If(showPassword.Checked, ControlChars.NullChar, ChrW(&H25CF))
                                                    _adminPassword.UseSystemPasswordChar = False
                                                    _adminPassword.UseSystemPasswordChar = False
                                                    _adminConfirmPassword.UseSystemPasswordChar = False
                                                    _adminConfirmPassword.UseSystemPasswordChar = False
                                                    _adminPassword.PasswordChar = masked
                                                    _adminConfirmPassword.PasswordChar = masked
                                                End Sub

        loginGroup.Controls.Add(userNameLabel)
        loginGroup.Controls.Add(passwordLabel)
        loginGroup.Controls.Add(confirmLabel)
        loginGroup.Controls.Add(_adminUserName)
        loginGroup.Controls.Add(_adminPassword)
        loginGroup.Controls.Add(_adminConfirmPassword)
        loginGroup.Controls.Add(showPassword)

        Dim demoGroup = New GroupBox With {
            .Text = "Demo data (optional, future-ready)",
            .Location = New Point(22, 270),
            .Size = New Size(706, 94),
            .Font = New Font("Segoe UI Semibold", 9.5!, FontStyle.Bold),
            .ForeColor = Color.FromArgb(15, 23, 42),
            .BackColor = Color.White
        }

        ' These item texts must match the Case labels in DemoTypeToSector and the values
        ' SelectComboText looks for. "No demo data" maps to no sector.
        _demoDataType = New ComboBox With {.Location = New Point(24, 36), .Size = New Size(300, 25), .DropDownStyle = ComboBoxStyle.DropDownList, .Font = New Font("Segoe UI", 9.5!)}
        _demoDataType.Items.AddRange(New Object() {
            "No demo data",
            "General business demo",
            "Pharma wholesale demo",
            "Pharma retail demo",
            "FMCG distribution demo",
            "Manufacturing demo"})
        _demoDataType.SelectedIndex = 0
        ' The handler is attached after SelectedIndex is set to 0, so the initial selection does
        ' not change the sector.
        AddHandler _demoDataType.SelectedIndexChanged, AddressOf DemoDataTypeChanged

        ' The button is created disabled, and no click handler is attached to it here.
        _demoDownloadButton = New Button With {
            .Text = "Download demo data",
            .Location = New Point(342, 33),
            .Size = New Size(160, 32),
            .Enabled = False,
            .FlatStyle = FlatStyle.Flat,
            .BackColor = Color.FromArgb(241, 245, 249),
            .ForeColor = Color.FromArgb(100, 116, 139)
        }
        _demoDownloadButton.FlatAppearance.BorderColor = Color.FromArgb(203, 213, 225)
        ToolTip1.SetToolTip(_demoDownloadButton, "Demo download is unavailable until the approved Brilelio source is configured.")

        Dim sourceNote = New Label With {
            .Text = "The download button will activate after the approved Brilelio source is configured.",
            .Location = New Point(24, 67),
            .Size = New Size(640, 20),
            .ForeColor = Color.FromArgb(71, 85, 105),
            .Font = New Font("Segoe UI", 8.5!)
        }

        demoGroup.Controls.Add(_demoDataType)
        demoGroup.Controls.Add(_demoDownloadButton)
        demoGroup.Controls.Add(sourceNote)

        ' This label sits directly on the tab, below the demo group, and its text is fixed when it
        ' is created.
        _autoFillStatusLabel = New Label With {
            .Location = New Point(24, 374),
            .Size = New Size(700, 24),
            .Font = New Font("Segoe UI", 8.75!),
            .ForeColor = Color.FromArgb(71, 85, 105),
            .Text = "Financial year is suggested from today's date; State and PIN remain editable."
        }

        _initialSetupTab.Controls.Add(heading)
        _initialSetupTab.Controls.Add(helpText)
        _initialSetupTab.Controls.Add(loginGroup)
        _initialSetupTab.Controls.Add(demoGroup)
        _initialSetupTab.Controls.Add(_autoFillStatusLabel)
        SSTab1.TabPages.Add(_initialSetupTab)
        UpdateInitialSetupHelpText()
    End Sub

    ''' <summary>
    ''' The sector is overwritten only when it is blank, GENERAL, or still equal to the previous
    ''' suggestion. For example, picking Pharma retail on a blank sector gives PHARMA RETAIL, and
    ''' then picking FMCG replaces it with FMCG DISTRIBUTOR. The last suggestion is recorded even
    ''' when it is not applied. So picking No demo data sets it to "", after which a later pick
    ''' leaves PHARMA RETAIL in place.
    ''' </summary>
    Private Sub DemoDataTypeChanged(ByVal sender As Object, ByVal e As EventArgs)
        If _demoDataType Is Nothing OrElse _demoDataType.SelectedItem Is Nothing Then Exit Sub

        Dim suggestedSector As String = DemoTypeToSector(CStr(_demoDataType.SelectedItem))
        Dim currentSector As String = Txtsector.Text.Trim().ToUpperInvariant()
        If String.IsNullOrWhiteSpace(currentSector) OrElse currentSector = "GENERAL" OrElse currentSector = _lastDemoSuggestedSector Then
            If Not String.IsNullOrWhiteSpace(suggestedSector) Then
                Txtsector.Text = suggestedSector
                ' Whenever a suggested sector replaces the text, its id is looked up again with
                ' aschecksectorid so the two boxes stay paired.
                Txtsectorid.Text = aschecksectorid(suggestedSector, "")
            End If
        End If
        _lastDemoSuggestedSector = suggestedSector
    End Sub

    ''' <summary>
    ''' The input is handled as an empty string if null, trimmed and compared in upper case. "No
    ''' demo data" and any unknown text return "", which DemoDataTypeChanged treats as "no
    ''' suggestion".
    ''' </summary>
    Private Shared Function DemoTypeToSector(ByVal demoType As String) As String
        Select Case If(demoType, String.Empty).Trim().ToUpperInvariant()
            Case "GENERAL BUSINESS DEMO" : Return "GENERAL"
            Case "PHARMA WHOLESALE DEMO" : Return "PHARMA WHOLESALE STOCKIST"
            Case "PHARMA RETAIL DEMO" : Return "PHARMA RETAIL"
            Case "FMCG DISTRIBUTION DEMO" : Return "FMCG DISTRIBUTOR"
            Case "MANUFACTURING DEMO" : Return "PHARMA MANUFACTURE"
            Case Else : Return ""
        End Select
    End Function

    ''' <summary>
    ''' In mandatory mode the username box is prefilled with "Administrator" only when it is blank,
    ''' so a name that was supplied is kept. This runs again whenever the tab is ensured or
    ''' first-run data is applied.
    ''' </summary>
    Private Sub UpdateInitialSetupHelpText()
        If _initialSetupTab Is Nothing Then Exit Sub

        Dim helpLabel As Control = _initialSetupTab.Controls("InitialSetupHelp")
        If helpLabel Is Nothing Then Exit Sub

        If _requireInitialAdministrator Then
            helpLabel.Text = "This is the first company. Create at least one administrator so you can sign in immediately after setup."
            If _adminUserName IsNot Nothing AndAlso String.IsNullOrWhiteSpace((_adminUserName.Text)) Then _adminUserName.Text = "Administrator"
        Else
            helpLabel.Text = "Optional for additional branches. Leave all login fields blank to keep the standard PMS branch-user setup unchanged."
        End If
    End Sub

    ''' <summary>
    ''' Restyles the form and its three action buttons. Command4 gets the filled blue style, while
    ''' Command3 and Command5 get white backgrounds with dark and red text.
    ''' </summary>
    Private Sub ApplyCompanySetupVisualRefresh()
        Text = "PMS - Company setup"
        Font = New Font("Segoe UI", 9.25!)
        BackColor = Color.FromArgb(248, 250, 252)
        SSTab1.Font = New Font("Segoe UI Semibold", 9.0!, FontStyle.Bold)
        _SSTab1_TabPage0.Text = "Company & branch"
        _SSTab1_TabPage1.Text = "Other details"
        StyleCompanyActionButton(Command4, Color.FromArgb(37, 99, 235), Color.White)
        StyleCompanyActionButton(Command3, Color.White, Color.FromArgb(15, 23, 42))
        StyleCompanyActionButton(Command5, Color.White, Color.FromArgb(185, 28, 28))
    End Sub

    ''' <summary>
    ''' A white button gets a grey border so that its edge stays visible. A coloured button uses its
    ''' own background as the border.
    ''' </summary>
    Private Shared Sub StyleCompanyActionButton(ByVal button As Button, ByVal background As Color, ByVal foreground As Color)
        button.FlatStyle = FlatStyle.Flat
        button.BackColor = background
        button.ForeColor = foreground
        button.Font = New Font("Segoe UI Semibold", 9.25!, FontStyle.Bold)
        button.FlatAppearance.BorderColor = If(background = Color.White, Color.FromArgb(203, 213, 225), background)
    End Sub

    ''' <summary>
    ''' Only date boxes that are blank are filled, so dates the user has already entered survive.
    ''' The period comes from FirstRunSetupDefaults for today's date and is written as dd/MM/yyyy.
    ''' </summary>
    Private Sub ApplyCurrentFinancialYearDefaults()
        Dim financialYear As FirstRunFinancialYear = FirstRunSetupDefaults.GetFinancialYear(Date.Today)

        If DateFormatDll.Module1.IsMaskDateBlank(MaskEdBox1) Then MaskEdBox1.Text = financialYear.FromDate.ToString("dd/MM/yyyy")
        If DateFormatDll.Module1.IsMaskDateBlank(MaskEdBox2) Then MaskEdBox2.Text = financialYear.ToDate.ToString("dd/MM/yyyy")
    End Sub

    ''' <summary>
    ''' Only records the data and marks the administrator as required. The controls are filled later
    ''' by ApplyPendingFirstRunSetup.
    ''' </summary>
    Friend Sub ApplyFirstRunSetup(ByVal setup As FirstRunSetupData)
        If setup Is Nothing Then Exit Sub
        _requireInitialAdministrator = True
        _pendingFirstRunSetup = setup
    End Sub

    ''' <summary>
    ''' Consumes the stored data once; the field is cleared at the end, so a second call does
    ''' nothing. A date equal to Date.MinValue means it was not supplied, and the default stays. A
    ''' blank business type becomes GENERAL. The password goes into both boxes, so the confirmation
    ''' check passes.
    ''' </summary>
    Private Sub ApplyPendingFirstRunSetup()
        Dim setup As FirstRunSetupData = _pendingFirstRunSetup
        If setup Is Nothing Then Exit Sub

        EnsureInitialSetupTab()
        Text20.Text = setup.CompanyName
        Text2.Text = setup.BranchName
        Text3.Text = setup.DisplayName
        txtaperson.Text = setup.PrincipalName
        Text26.Text = setup.OrganisationNature
        Text7.Text = setup.StateName
        Text8.Text = setup.PinCode
        If setup.FinancialYearFrom <> Date.MinValue Then MaskEdBox1.Text = setup.FinancialYearFrom.ToString("dd/MM/yyyy")
        If setup.FinancialYearTo <> Date.MinValue Then MaskEdBox2.Text = setup.FinancialYearTo.ToString("dd/MM/yyyy")
        Txtsector.Text = If(String.IsNullOrWhiteSpace(setup.BusinessType), "GENERAL", setup.BusinessType)
        Txtsectorid.Text = aschecksectorid(Txtsector.Text, "")
        If _adminUserName IsNot Nothing Then _adminUserName.Text = setup.AdminUserName
        If _adminPassword IsNot Nothing Then _adminPassword.Text = setup.AdminPassword
        If _adminConfirmPassword IsNot Nothing Then _adminConfirmPassword.Text = setup.AdminPassword
        ' This runs after the sector is set. Changing the selection raises DemoDataTypeChanged, so
        ' a sector of GENERAL can be replaced by the demo's suggestion, for example FMCG
        ' DISTRIBUTOR.
        SelectComboText(_demoDataType, setup.DemoDataType)
        ' SK_Strvalidate is called only when a state name is present; it works with Text7 and
        ' TxtScode against StateMaster.
        If Not String.IsNullOrWhiteSpace(Text7.Text) Then Call SK_Strvalidate(Text7, TxtScode, "StateCode", "StateName", "[StateMaster]", P_Con, "")
        UpdateInitialSetupHelpText()
        _pendingFirstRunSetup = Nothing
    End Sub

    ''' <summary>
    ''' Picks the first item that matches exactly, ignoring case. When nothing matches, or the value
    ''' is blank, the current selection stays.
    ''' </summary>
    Private Shared Sub SelectComboText(ByVal combo As ComboBox, ByVal value As String)
        If combo Is Nothing OrElse String.IsNullOrWhiteSpace(value) Then Exit Sub
        For index As Integer = 0 To combo.Items.Count - 1
            If String.Equals(CStr(combo.Items(index)), value, StringComparison.OrdinalIgnoreCase) Then
                combo.SelectedIndex = index
                Exit For
            End If
        Next index
    End Sub

    ''' <summary>
    ''' Edit mode always passes. In optional mode it also passes when all three boxes are empty,
    ''' where a username of only spaces counts as empty but any password character counts. Otherwise
    ''' the checks run in order and stop at the first failure.
    ''' </summary>
    Private Function ValidateInitialSetup(ByVal showMessage As Boolean) As Boolean
        If Not IsNewCompanyCreation() Then Return True
        EnsureInitialSetupTab()

        Dim administratorCredentialsSupplied As Boolean = (Not String.IsNullOrWhiteSpace(_adminUserName.Text)) OrElse _adminPassword.Text.Length > 0 OrElse _adminConfirmPassword.Text.Length > 0
        If Not _requireInitialAdministrator AndAlso Not administratorCredentialsSupplied Then Return True

        Dim userName As String = _adminUserName.Text.Trim()
        ' The name must start with a letter, followed by 2 to 19 letters, digits, dots,
        ' underscores, spaces or hyphens, for 3 to 20 characters in total after trimming. For
        ' example, "Al" and "1admin" fail, while "Admin_01" passes.
        If Not Regex.IsMatch(userName, "^[A-Za-z][A-Za-z0-9._ -]{2,19}$") Then
            Return InitialSetupFailure(_adminUserName, "Administrator username must use 3–20 characters and begin with a letter.", showMessage)
        End If
        ' These reserved names are compared in upper case, so "entry" is also rejected. They are
        ' the same names as the built-in operators inserted below.
        Select Case userName.ToUpperInvariant()
            Case "ENTRY", "ACCOUNT", "FINAL", "PROGRAMMER"
                Return InitialSetupFailure(_adminUserName, "That username is reserved by PMS. Choose another administrator username.", showMessage)
        End Select
        ' The password is not trimmed, so leading and trailing spaces count toward the six
        ' characters.
        If _adminPassword.Text.Length < 6 Then
            Return InitialSetupFailure(_adminPassword, "Administrator password must contain at least 6 characters.", showMessage)
        End If
        If _adminPassword.Text <> _adminConfirmPassword.Text Then
            Return InitialSetupFailure(_adminConfirmPassword, "Administrator passwords do not match.", showMessage)
        End If
        Return True
    End Function

    ''' <summary>
    ''' Switches to the setup tab so that the control being focused is visible. It returns False so
    ''' that callers can return its result directly.
    ''' </summary>
    Private Function InitialSetupFailure(ByVal control As Control, ByVal message As String, ByVal showMessage As Boolean) As Boolean
        If _initialSetupTab IsNot Nothing Then SSTab1.SelectedTab = _initialSetupTab
        If showMessage Then MessageBox.Show(Me, message, "Company setup", MessageBoxButtons.OK, MessageBoxIcon.Information)
        control.Focus()
        Return False
    End Function

    ''' <summary>
    ''' Requires a non-blank username and a non-empty password. The confirmation is left to
    ''' ValidateInitialSetup.
    ''' </summary>
    Private Function HasInitialAdministratorCredentials() As Boolean
        Return _adminUserName IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(_adminUserName.Text) AndAlso _adminPassword IsNot Nothing AndAlso _adminPassword.Text.Length > 0
    End Function

    ''' <summary>
    ''' With no credentials it returns True without touching the database. Validation runs without a
    ''' message box, and problems are reported through errorMessage instead. Any failure inside the
    ''' transaction rolls it back and comes out as False along with the exception's message.
    ''' </summary>
    Friend Function TryCreateInitialAdministrator(ByVal companyDbPath As String, ByRef errorMessage As String) As Boolean
        errorMessage = String.Empty
        If Not HasInitialAdministratorCredentials() Then Return True
        If Not ValidateInitialSetup(False) Then
            errorMessage = "The administrator username or password is not valid."
            Return False
        End If

        Try
            Using connection As New OleDbConnection(Sk_ModCompanyInfo.Sk_GetConStr(companyDbPath))
                connection.Open()
                Using transaction As OleDbTransaction = connection.BeginTransaction()
                    Try
                        ' Group 1 must exist before anything is written, so a template that lacks
                        ' it gets no operator rows.
                        Dim adminGroupExists As Integer = ExecuteScalarInteger(connection, transaction, "SELECT COUNT(*) FROM OperatorGroup WHERE [Sno] = 1")
                        If adminGroupExists = 0 Then Throw New InvalidOperationException("The PMS Admin security group is missing from the company template.")

                        Dim operatorCount As Integer = ExecuteScalarInteger(connection, transaction, "SELECT COUNT(*) FROM [Operator]")
                        ' For an empty table, five rows with Sno 1 to 5 are written. The
                        ' administrator takes Sno 3 with group 1, and the others get groups Entry
                        ' 3, Account 2, Final 0 and Programmer 0. Their passwords come from
                        ' Config's up1 to up5 by position, so up3 goes unused.
                        If operatorCount = 0 Then
                            ' If Config has no row, the array entries stay Nothing, and
                            ' InsertOperator stores an empty string for each.
                            Dim legacyPasswords As String() = ReadLegacyOperatorPasswords(connection, transaction)
                            InsertOperator(connection, transaction, 1, "Entry", legacyPasswords(0), 3)
                            InsertOperator(connection, transaction, 2, "Account", legacyPasswords(1), 2)
                            InsertOperator(connection, transaction, 3, _adminUserName.Text.Trim(), _adminPassword.Text, 1)
                            InsertOperator(connection, transaction, 4, "Final", legacyPasswords(3), 0)
                            InsertOperator(connection, transaction, 5, "Programmer", legacyPasswords(4), 0)
                        Else
                            ' Both sides are compared in upper case, so a matching user in any
                            ' case has its password replaced and is moved into group 1 rather than
                            ' duplicated.
                            Dim existingCount As Integer = ExecuteScalarInteger(connection, transaction, "SELECT COUNT(*) FROM [Operator] WHERE UCASE([UserName]) = ?", _adminUserName.Text.Trim().ToUpperInvariant())
                            If existingCount > 0 Then
                                Using updateCommand As New OleDbCommand("UPDATE [Operator] SET [password] = ?, [group] = 1 WHERE UCASE([UserName]) = ?", connection, transaction)
                                    updateCommand.Parameters.Add("@password", OleDbType.VarWChar, 255).Value = _adminPassword.Text
                                    updateCommand.Parameters.Add("@username", OleDbType.VarWChar, 20).Value = _adminUserName.Text.Trim().ToUpperInvariant()
                                    updateCommand.ExecuteNonQuery()
                                End Using
                            Else
                                ' The next serial is the current highest Sno plus one; for
                                ' example, a highest Sno of 5 gives 6.
                                Dim nextSerial As Integer = ExecuteScalarInteger(connection, transaction, "SELECT IIF(MAX([Sno]) IS NULL, 0, MAX([Sno])) FROM [Operator]") + 1
                                InsertOperator(connection, transaction, nextSerial, _adminUserName.Text.Trim(), _adminPassword.Text, 1)
                            End If
                        End If
                        transaction.Commit()
                    Catch
                        ' Errors from Rollback are swallowed so that the original exception is the
                        ' one rethrown.
                        Try : transaction.Rollback() : Catch : End Try
                        Throw
                    End Try
                End Using
            End Using
            Return True
        Catch ex As Exception
            errorMessage = ex.Message
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The optional value binds to the single ? placeholder. A Nothing or DBNull result gives 0,
    ''' which is what the existence checks above rely on.
    ''' </summary>
    Private Shared Function ExecuteScalarInteger(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal sql As String, Optional ByVal parameterValue As String = Nothing) As Integer
        Using command As New OleDbCommand(sql, connection, transaction)
            If parameterValue IsNot Nothing Then command.Parameters.Add("@value", OleDbType.VarWChar, 255).Value = parameterValue
            Dim value As Object = command.ExecuteScalar()
            If value Is Nothing OrElse Convert.IsDBNull(value) Then Return 0
            Return Convert.ToInt32(value)
        End Using
    End Function

    Private Shared Function ReadLegacyOperatorPasswords(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction) As String()
        ' In VB, (4) is the upper bound, so this array has five slots, 0 to 4. They are read by
        ' ordinal in the same order as the SELECT.
        Dim passwords(4) As String
        Using command As New OleDbCommand("SELECT TOP 1 [up1], [up2], [up3], [up4], [up5] FROM [Config]", connection, transaction)
            Using reader As OleDbDataReader = command.ExecuteReader()
                If reader.Read() Then
                    For index As Integer = 0 To 4
                        passwords(index) = If(reader.IsDBNull(index), String.Empty, Convert.ToString(reader.GetValue(index)))
                    Next index
                End If
            End Using
        End Using
        Return passwords
    End Function

    ''' <summary>
    ''' Each row is stamped with the local current time. Sno and group are sent as SmallInt, and a
    ''' null password is stored as an empty string.
    ''' </summary>
    Private Shared Sub InsertOperator(ByVal connection As OleDbConnection, ByVal transaction As OleDbTransaction, ByVal sno As Integer, ByVal userName As String, ByVal password As String, ByVal groupNo As Integer)
        Using command As New OleDbCommand("INSERT INTO [Operator] ([Sno], [Date], [UserName], [password], [group]) VALUES (?, ?, ?, ?, ?)", connection, transaction)
            command.Parameters.Add("@sno", OleDbType.SmallInt).Value = sno
            command.Parameters.Add("@date", OleDbType.Date).Value = Date.Now
            command.Parameters.Add("@username", OleDbType.VarWChar, 20).Value = userName
            command.Parameters.Add("@password", OleDbType.VarWChar, 255).Value = If(password, String.Empty)
            command.Parameters.Add("@group", OleDbType.SmallInt).Value = groupNo
            command.ExecuteNonQuery()
        End Using
    End Sub

End Class
