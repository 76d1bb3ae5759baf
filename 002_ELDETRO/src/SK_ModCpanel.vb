Imports System.Threading
Imports ADODB
Module SK_ModCpanel
    ''' <summary>
    ''' Lightweight data contract used by classic dashboard menu launcher and quick-access grid.
    ''' </summary>
    ''' <remarks>
    ''' This helper wraps a classic MDI form launcher: passing menu action and payload so classic menu
    ''' click-handlers can resolve the target form consistently.
    ''' </remarks>
    Friend Structure CpanelQuickMenuItem
        ''' <summary>
        ''' Caption shown under the icon; it also breaks ties when two items share a SortOrder.
        ''' </summary>
        Public Property LabelText As String
        ''' <summary>
        ''' MenuAction and MenuPayload are the parsed parts of the tag; MenuAction names a member or
        ''' method on MDIForm1 or Form11 that Sk_ShowRelatedForm tries to invoke.
        ''' </summary>
        Public Property MenuAction As String
        Public Property MenuPayload As String
        ''' <summary>
        ''' Canonical tag from BuildCpanelMenuTag, stored as the ListView item's Tag and parsed
        ''' again on click.
        ''' </summary>
        Public Property RawTag As String
        ''' <summary>
        ''' Group name from the sort rules; LoadCpanelQuickMenus fills it, while the built-in
        ''' default list leaves it empty.
        ''' </summary>
        Public Property SortGroup As String
        ''' <summary>
        ''' Ascending key for the sort in LoadCpanelQuickMenus: group base plus row position, or the
        ''' plain index 0 to 17 for the built-in list.
        ''' </summary>
        Public Property SortOrder As Integer
        ''' <summary>
        ''' ListView image index, kept at 1 or above by the loaders.
        ''' </summary>
        Public Property ImageIndex As Integer

        Public Sub New(labelText As String,
                       menuAction As String,
                       menuPayload As String,
                       rawTag As String,
                       sortGroup As String,
                       sortOrder As Integer,
                       imageIndex As Integer)
            Me.LabelText = labelText
            Me.MenuAction = menuAction
            Me.MenuPayload = menuPayload
            Me.RawTag = rawTag
            Me.SortGroup = sortGroup
            Me.SortOrder = sortOrder
            Me.ImageIndex = imageIndex
        End Sub
    End Structure

    ''' <summary>
    ''' Boxes for company header texts used on cpanel form.
    ''' </summary>
    Friend Structure CpanelCompanySnapshot
        Public Property CompanyName As String
        Public Property AddressText As String
        ''' <summary>
        ''' False when the company table has no rows or the read failed; the name and address are
        ''' then empty.
        ''' </summary>
        Public Property HasData As Boolean

        Public Sub New(companyName As String, addressText As String, hasData As Boolean)
            Me.CompanyName = companyName
            Me.AddressText = addressText
            Me.HasData = hasData
        End Sub
    End Structure

    ''' <summary>
    ''' Parsed navigation target from DB menu tags. 
    ''' </summary>
    ''' <remarks>
    ''' Tags may be plain menu names (legacy/compatible), explicit cpanel links, or pipe payloads.
    ''' Keeping parser centralized here avoids drift between cpanel handoff and classic menu arrangement logic.
    ''' </remarks>
    Private Structure CpanelParsedTarget
        ''' <summary>
        ''' Empty when the tag has no recognizable action; LoadCpanelQuickMenus then substitutes
        ''' itemname or the caption.
        ''' </summary>
        Public Property MenuAction As String
        Public Property Payload As String
        ''' <summary>
        ''' The tag exactly as passed to ParseCpanelMenuTag, untrimmed.
        ''' </summary>
        Public Property RawTag As String

        Public Sub New(menuAction As String, payload As String, rawTag As String)
            Me.MenuAction = menuAction
            Me.Payload = payload
            Me.RawTag = rawTag
        End Sub
    End Structure

    ''' <summary>
    ''' Forwards to WriteOperationLog with fname as the function name and a fixed source name;
    ''' dellogfile is not read.
    ''' </summary>
    Public Sub WriteLogjk(ByVal Text As String, Optional ByVal dellogfile As Boolean = False, Optional ByVal fname As String = "MDIFORM_LOAD")
        WriteOperationLog(Text, fname, "SK_ModCpanel.WriteLogjk")
    End Sub

    Public Sub WriteOperationLog(messageText As String,
                                 Optional functionName As String = "MDIFORM_LOAD",
                                 Optional sourceName As String = "PMSWNET")
        ' Each call appends one line to OPERATION\PMSWNET.txt under the startup folder, in the
        ' form 'timestamp: source : function : message'; Append mode creates the file when it is
        ' missing.
        Dim appRoot As String = Application.StartupPath
        Dim operationDirPath As String = IO.Path.Combine(appRoot, "OPERATION")
        Dim logFilePath As String = IO.Path.Combine(operationDirPath, "PMSWNET.txt")
        Dim timestampText As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
        Dim logLine As String = $"{timestampText}: {sourceName} : {functionName} : {messageText}"

        Try
            ' The folder is created on first write; a CreateDirectory error falls into the empty
            ' Catch like any other I/O error, so the message is lost but the caller continues.
            If Not IO.Directory.Exists(operationDirPath) Then
                IO.Directory.CreateDirectory(operationDirPath)
            End If

            ' The lock serializes writers inside this process, and FileShare.ReadWrite lets other
            ' processes or viewers keep the file open while lines are appended.
            SyncLock operationLogSyncRoot
                Using fileStream As New IO.FileStream(logFilePath, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.ReadWrite)
                    Using streamWriter As New IO.StreamWriter(fileStream)
                        streamWriter.WriteLine(logLine)
                    End Using
                End Using
            End SyncLock
        Catch
            ' Keep cpanel load resilient; logging failure should not interrupt form startup.
        End Try

    End Sub
    ''' <summary>
    ''' Class-level synchronization root for cpanel load logging.
    ''' </summary>
    Private ReadOnly operationLogSyncRoot As New Object

    ''' <summary>
    ''' Classic quick-access snapshot populated on each cpanel load after DB + legacy options are read.
    ''' </summary>
    Private ReadOnly cpanelQuickMenus As New List(Of CpanelQuickMenuItem)
    ''' <summary>
    ''' Last cpanel action/payload pair forwarded to classic MDI menu dispatch path.
    ''' </summary>
    Private _cpanelLastAction As String = String.Empty
    ''' <summary>
    ''' Both values are set by Sk_ShowRelatedForm just before dispatch, so a form opened by that
    ''' dispatch can read them through the properties below; ResetCpanelNavigationContext clears
    ''' them.
    ''' </summary>
    Private _cpanelLastPayload As String = String.Empty

    Public ReadOnly Property CpanelLastAction As String
        Get
            Return _cpanelLastAction
        End Get
    End Property

    Public ReadOnly Property CpanelLastPayload As String
        Get
            Return _cpanelLastPayload
        End Get
    End Property

    Friend Function BuildCpanelMenuTag(menuAction As String, payload As String, Optional fallbackRawTag As String = "") As String
        Dim normalizedAction As String = Trim(menuAction)
        ' With no action there is nothing to build, so the trimmed fallback tag is returned as is,
        ' or an empty string when none is given.
        If Len(normalizedAction) = 0 Then
            Return Trim(fallbackRawTag)
        End If

        If Len(Trim(payload)) = 0 Then
            Return "cpanel://menu?menu=" & System.Uri.EscapeDataString(normalizedAction)
        End If

        Return "cpanel://menu?menu=" & System.Uri.EscapeDataString(normalizedAction) &
                "&payload=" & System.Uri.EscapeDataString(Trim(payload))
    End Function

    ''' <summary>
    ''' Returns a copy, so callers can reorder or clear the list without touching the cache that
    ''' LoadCpanelQuickMenus refills; the items are structures, so each element is copied by value.
    ''' </summary>
    Friend Function GetCpanelQuickMenus() As List(Of CpanelQuickMenuItem)
        Return New List(Of CpanelQuickMenuItem)(cpanelQuickMenus)
    End Function

    ''' <summary>
    ''' Reads the first company record for the cpanel company header.
    ''' </summary>
    Friend Function LoadCpanelCompanySnapshot() As CpanelCompanySnapshot
        ' Only the first row of the company table is read. The address is assembled line by line,
        ' skipping empty parts: address1; then address2, city and state joined by ', '; then
        ' phones and email; then fax and website. For example, address2 'A2', city 'C', state 'S',
        ' phones 'P1' and 'P3' and email 'E' give the lines 'A2, C, S' and 'Contact No:P1, P3
        ' Email:E'.
        Dim companyRs As ADODB.Recordset = Nothing
        Try
            companyRs = New ADODB.Recordset
            companyRs.Open("Select * from [company]", G_Con, ADODB.CursorTypeEnum.adOpenStatic)
            If companyRs.EOF Then
                Return New CpanelCompanySnapshot(String.Empty, String.Empty, False)
            End If

            Dim companyName As String = GetCpanelRecordsetText(companyRs, "companyinfo")
            Dim addressLines As New List(Of String)

            Dim address1 As String = GetCpanelRecordsetText(companyRs, "address1")
            Dim address2 As String = GetCpanelRecordsetText(companyRs, "address2")
            Dim city As String = GetCpanelRecordsetText(companyRs, "city")
            Dim state As String = GetCpanelRecordsetText(companyRs, "state")
            Dim phoneList As New List(Of String)

            If address1.Length > 0 Then addressLines.Add(address1)

            Dim locationText As String = address2
            Dim stateCityText As String = city
            ' City and state combine as 'city, state', or as whichever one is present.
            If state.Length > 0 Then
                stateCityText = If(stateCityText.Length = 0, state, stateCityText & ", " & state)
            End If
            If stateCityText.Length > 0 Then
                locationText = If(locationText.Length = 0, stateCityText, locationText & ", " & stateCityText)
            End If
            If locationText.Length > 0 Then addressLines.Add(locationText)

            For Each phoneFieldName As String In {"phone1", "phone2", "phone3"}
                Dim phoneValue As String = GetCpanelRecordsetText(companyRs, phoneFieldName)
                If phoneValue.Length > 0 Then phoneList.Add(phoneValue)
            Next

            Dim emailText As String = GetCpanelRecordsetText(companyRs, "email")
            Dim contactLine As String = String.Empty
            ' Email follows the phone list after two spaces, or starts the line with its own
            ' prefix when there are no phones; fax and website below use the same pattern.
            If phoneList.Count > 0 Then
                contactLine = "Contact No:" & String.Join(", ", phoneList.ToArray())
            End If
            If emailText.Length > 0 Then
                contactLine &= If(contactLine.Length = 0, "Email:" & emailText, "  Email:" & emailText)
            End If
            If contactLine.Length > 0 Then addressLines.Add(contactLine)

            Dim faxText As String = GetCpanelRecordsetText(companyRs, "faxno")
            Dim websiteText As String = GetCpanelRecordsetText(companyRs, "website")
            Dim faxWebLine As String = String.Empty
            If faxText.Length > 0 Then faxWebLine = "Fax: " & faxText
            If websiteText.Length > 0 Then
                faxWebLine &= If(faxWebLine.Length = 0, "Website: " & websiteText, "  Website: " & websiteText)
            End If
            If faxWebLine.Length > 0 Then addressLines.Add(faxWebLine)

            ' HasData is True whenever a row exists, even if every text field on it was empty.
            Return New CpanelCompanySnapshot(companyName, String.Join(vbCrLf, addressLines.ToArray()), True)
        Catch ex As Exception
            ' On any failure the header is blanked and HasData is False; the Finally block still
            ' closes the recordset.
            WriteOperationLog("Managed/classic dashboard company fetch failed open: " & ex.Message, "LoadCpanelCompanySnapshot", "SK_ModCpanel")
            Return New CpanelCompanySnapshot(String.Empty, String.Empty, False)
        Finally
            CloseCpanelRecordset(companyRs)
        End Try
    End Function

    ''' <summary>
    ''' Reads classic quick-access menus from cpaneldata and sorts them by the menu sort rules.
    ''' </summary>
    Friend Function LoadCpanelQuickMenus() As List(Of CpanelQuickMenuItem)
        ' Rows with itemstatus 0 are read in itempos order, so sortIndex is each row's position in
        ' that order and keeps rows in table order within a sort group. An error stops the loop
        ' but keeps the rows already added, and an empty result is replaced by the built-in list
        ' before sorting and caching.
        Dim quickMenus As New List(Of CpanelQuickMenuItem)
        Dim cpanelRs As ADODB.Recordset = Nothing

        Try
            cpanelRs = New ADODB.Recordset
            cpanelRs.Open("select * from cpaneldata where itemstatus=0 order by itempos", G_Con, ADODB.CursorTypeEnum.adOpenStatic)

            Dim menuSortRules As List(Of CpanelMenuRule) = BuildCpanelMenuSortRules()
            Dim sortIndex As Integer = 0

            Do While Not cpanelRs.EOF
                Dim itemCaption As String = GetCpanelRecordsetText(cpanelRs, "ItemCaption")
                ' menuname is preferred as the tag source; an empty menuname falls back to
                ' itemname.
                Dim rawTag As String = GetCpanelRecordsetText(cpanelRs, "menuname")
                If rawTag.Length = 0 Then
                    rawTag = GetCpanelRecordsetText(cpanelRs, "itemname")
                End If

                Dim parsed As CpanelParsedTarget = ParseCpanelMenuTag(rawTag)
                Dim menuAction As String = parsed.MenuAction
                Dim menuPayload As String = parsed.Payload

                If menuAction.Trim().Length = 0 Then
                    menuAction = GetCpanelRecordsetText(cpanelRs, "itemname")
                    If menuAction.Trim().Length = 0 Then
                        menuAction = itemCaption
                    End If
                    menuPayload = String.Empty
                End If

                Dim imageIndex As Integer = 1
                ' TryParse sets imageIndex to 0 on failure, so a blank or non-numeric imageno ends
                ' up as 1, just like a zero or negative one.
                Integer.TryParse(GetCpanelRecordsetText(cpanelRs, "imageno"), imageIndex)
                If imageIndex <= 0 Then
                    imageIndex = 1
                End If

                Dim sortGroup As String = String.Empty
                ' The weight is matched against caption and action together, so a rule token can
                ' hit either; sortGroup is filled by reference with the matched group or
                ' 'General'.
                Dim sortOrder As Integer = ResolveMenuSortWeight(itemCaption & " " & menuAction, sortIndex, menuSortRules, sortGroup)
                If sortGroup.Trim().Length = 0 Then
                    sortGroup = ResolveMenuSortGroup(itemCaption, menuSortRules)
                End If
                rawTag = BuildCpanelMenuTag(menuAction, menuPayload, rawTag)

                quickMenus.Add(New CpanelQuickMenuItem(itemCaption, menuAction, menuPayload, rawTag, sortGroup, sortOrder, imageIndex))
                sortIndex += 1
                cpanelRs.MoveNext()
            Loop
        Catch ex As Exception
            WriteOperationLog("Managed/classic dashboard quick-access fetch failed open: " & ex.Message, "LoadCpanelQuickMenus", "SK_ModCpanel")
        Finally
            CloseCpanelRecordset(cpanelRs)
        End Try

        If quickMenus.Count = 0 Then
            quickMenus = BuildDefaultCpanelQuickMenus()
        End If

        ' Sorts by ascending SortOrder, then by label ignoring case for equal weights. For
        ' example, 'Bill Series' at row 0 gets 2000, 'Sale' at row 5 gets 60005 and 'Accept Order'
        ' at row 9 gets 90009, so they list in that order.
        quickMenus.Sort(Function(firstItem As CpanelQuickMenuItem, secondItem As CpanelQuickMenuItem)
                            If firstItem.SortOrder = secondItem.SortOrder Then
                                Return String.Compare(firstItem.LabelText, secondItem.LabelText, StringComparison.OrdinalIgnoreCase)
                            Else
                                Return firstItem.SortOrder.CompareTo(secondItem.SortOrder)
                            End If
                        End Function)
        ' The cache is replaced only after sorting, and a copy is returned so the cache cannot be
        ' changed through the result.
        cpanelQuickMenus.Clear()
        cpanelQuickMenus.AddRange(quickMenus)
        Return New List(Of CpanelQuickMenuItem)(cpanelQuickMenus)
    End Function

    ''' <summary>
    ''' Applies report navigator visibility and sizing for the current sector and manufacturing setting.
    ''' </summary>
    Friend Sub ConfigureCpanelReportNavigator(navigator As ucReportsNavigator)
        ' A missing or disposed navigator is left untouched.
        If navigator Is Nothing OrElse navigator.IsDisposed Then
            Return
        End If

        Dim currentSectorId As Integer = 0
        Try
            ' Only sector 5 shows Panel6; a missing or unconvertible sector id leaves 0 and hides
            ' it.
            currentSectorId = Convert.ToInt32(Mytable1000.Fields("sectorid").Value)
        Catch
            ' If sector id is unavailable, keep the narrower classic EoD control set.
        End Try

        navigator.Panel6.Visible = (currentSectorId = 5)
        ' When Panel6 is hidden, Panel7 takes its position so no gap is left.
        If Not navigator.Panel6.Visible Then
            navigator.Panel7.Location = navigator.Panel6.Location
        End If

        Dim hasManufacturingReports As Boolean = False
        Dim navigatorWidth As Integer
        Try
            ' Manufacturing reports show when the parameter table has at least one PMSMFGON row; a
            ' failed lookup is logged and leaves them hidden.
            Dim manufacturingSettings As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='PMSMFGON'", False, 0, False)
            hasManufacturingReports = manufacturingSettings IsNot Nothing AndAlso manufacturingSettings.Length > 0
        Catch ex As Exception
            WriteOperationLog("Dashboard manufacturing-report setting fetch failed open: " & ex.Message, "ConfigureCpanelReportNavigator", "SK_ModCpanel")
        End Try

        navigator.Panel7.Visible = hasManufacturingReports

        ' Width follows the number of visible optional panels: 358 for both, 296 for one, 237 for
        ' none; the height stays 54.
        If navigator.Panel6.Visible AndAlso navigator.Panel7.Visible Then
            navigatorWidth = 358
        ElseIf navigator.Panel6.Visible OrElse navigator.Panel7.Visible Then
            navigatorWidth = 296
        Else
            navigatorWidth = 237
        End If

        navigator.Size = New Size(navigatorWidth, 54)
        ' The header label is 355 wide in the widest layout and otherwise matches the navigator
        ' width; Panel4 copies that width but stays hidden.
        navigator.lblHead.Width = If(navigatorWidth = 358, 355, navigatorWidth)
        navigator.Panel4.Width = navigator.lblHead.Width
        navigator.Panel4.Visible = False
    End Sub

    ''' <summary>
    ''' Hides the cpanel graph when a graph setting is already configured.
    ''' </summary>
    Friend Function ShouldShowCpanelGraph() As Boolean
        Try
            ' True means show the graph. That happens when no GRAPHSETTING row has a FIELDVALUE1
            ' above 0, and also when the lookup throws, so a settings failure leaves the graph
            ' visible.
            Dim graphSetting As DataRow() = KbModCommonForAll.GetParameter2DataTable("fieldname1='GRAPHSETTING' AND FIELDVALUE1>0", False, 0, False)
            Return (graphSetting Is Nothing OrElse graphSetting.Length = 0)
        Catch ex As Exception
            WriteOperationLog("Dashboard graph setting fetch failed open: " & ex.Message, "ShouldShowCpanelGraph", "SK_ModCpanel")
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Opens the bundled menu-arrangement guide from the application folder.
    ''' </summary>
    Friend Sub OpenCpanelMenuArrangementHelp()
        Try
            ' The primary guide file name is tried first, then an older-named guide; if neither
            ' exists, nothing opens and nothing is reported.
            Dim guidePath As String = IO.Path.Combine(Application.StartupPath, "MAIN[NewMenuArrangement]_V_11.4.pdf")
            If Not IO.File.Exists(guidePath) Then
                guidePath = IO.Path.Combine(Application.StartupPath, "MainMenuPDF_11.1.pdf")
            End If

            If IO.File.Exists(guidePath) Then
                ' Process.Start with a document path opens it in the system's default viewer for
                ' that file type; failures are only logged.
                Process.Start(guidePath)
            End If
        Catch ex As Exception
            WriteOperationLog("Dashboard menu-arrangement help could not open: " & ex.Message, "OpenCpanelMenuArrangementHelp", "SK_ModCpanel")
        End Try
    End Sub

    ''' <summary>
    ''' Starts PMS Advance through the Advance button of an open form, or offers the optional package updater.
    ''' </summary>
    Friend Sub LaunchCpanelPmsAdvance()
        Try
            ' Searches every open form, including nested child controls, for the named button
            ' control, and clicks the first match that is a Button, then stops.
            For Each openForm As Form In Application.OpenForms
                Dim legacyButtons() As Control = openForm.Controls.Find("PmsAdvanceButton", True)
                If legacyButtons IsNot Nothing AndAlso legacyButtons.Length > 0 Then
                    Dim legacyButton As Button = TryCast(legacyButtons(0), Button)
                    If legacyButton IsNot Nothing Then
                        legacyButton.PerformClick()
                        Return
                    End If
                End If
            Next

            ' The updater route ends the call only when the offline launcher is reported
            ' unavailable and the updater call returns True; in every other case the information
            ' box below is shown.
            If Not common.IsPmsAdvanceOfflineLauncherAvailable() AndAlso common.LaunchMissingOptionalPackageUpdater("pmsadvance") Then
                Return
            End If

            MessageBox.Show("PMS Advance offline feature is not installed yet on this system." & vbCrLf & vbCrLf &
                            "Please keep full 'PmsAdvance' folder near PMS EXE and try again.", "PMS Advance",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            ' Any exception from the search, the click handler or the helper calls is shown to the
            ' user as an error box.
            MessageBox.Show("Unable to open PMS Advance." & vbCrLf & ex.Message, "PMS Advance", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the legacy default dashboard options when cpaneldata has not yet been populated.
    ''' </summary>
    Private Function BuildDefaultCpanelQuickMenus() As List(Of CpanelQuickMenuItem)
        ' The three arrays are parallel: index i pairs a caption, a menu action and an image
        ' index, so they must keep the same length (18 now). Captions are converted to proper
        ' case, e.g. 'MONEY RECEIPT' becomes 'Money Receipt', and SortOrder is the index, so the
        ' later sort keeps this order.
        Dim captions() As String = {
            "SALE", "PURCHASE", "PRODUCTS", "ACCOUNT MASTER", "MONEY RECEIPT", "VOUCHER", "JOURNAL",
            "STOCK QUERY", "SIA REPORT", "SPECIAL REPORT", "DMW REPORT", "MESSAGE & REMARKS", "CALCULATOR",
            "CHANGE PASSWORD", "REPAIR", "RE-ARRANGEMENT", "DATA MAINTENANCE", "EXIT"}
        Dim actions() As String = {
            "mnusaleent", "mnupurent", "mnuprdent", "mnupartyent", "mnuaccmoneyent", "mnuvocmainent",
            "mnuaccjouent", "mnuaccountacc", "mnuutlrptana", "mnuutlrptanareportff", "mnurptdailysalecomp",
            "mnuutlmessrema", "mnuutlcalc", "mnuutlchange", "mnuutlrepair", "mnuutldbcopy",
            "mnuservicedatamaint", "mnupurexit"}
        Dim imageIndexes() As Integer = {23, 37, 38, 39, 40, 41, 25, 42, 43, 44, 45, 46, 32, 33, 15, 48, 10, 51}
        Dim quickMenus As New List(Of CpanelQuickMenuItem)

        For i As Integer = 0 To captions.Length - 1
            Dim rawTag As String = BuildCpanelMenuTag(actions(i), String.Empty, actions(i))
            quickMenus.Add(New CpanelQuickMenuItem(StrConv(captions(i), VbStrConv.ProperCase), actions(i), String.Empty, rawTag, String.Empty, i, imageIndexes(i)))
        Next

        Return quickMenus
    End Function

    ''' <summary>
    ''' Safely materializes a string DB value from ADO recordsets.
    ''' </summary>
    Private Function GetCpanelRecordsetText(rs As ADODB.Recordset, fieldName As String) As String
        ' A missing field, a Nothing or DBNull value, or any read error yields an empty string, so
        ' callers can test Length without null checks; other values are converted and trimmed.
        Try
            Dim value As Object = rs.Fields(fieldName).Value
            If value Is Nothing OrElse Convert.IsDBNull(value) Then
                Return String.Empty
            End If
            Return Convert.ToString(value).Trim()
        Catch
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' Releases recordset handles so cpanel snapshot helpers cannot pin database files open.
    ''' </summary>
    Private Sub CloseCpanelRecordset(rs As ADODB.Recordset)
        If rs Is Nothing Then
            Return
        End If

        Try
            ' Only an open recordset is closed, so one that failed to open is left alone. Close
            ' errors are ignored, so a Finally block calling this cannot throw.
            If rs.State <> ADODB.ObjectStateEnum.adStateClosed Then
                rs.Close()
            End If
        Catch
            ' Best-effort cleanup is sufficient here.
        End Try
    End Sub

    ''' <summary>
    ''' Clears the last forwarded cpanel navigation context.
    ''' </summary>
    Friend Sub ResetCpanelNavigationContext()
        _cpanelLastAction = String.Empty
        _cpanelLastPayload = String.Empty
    End Sub

    ''' <summary>
    ''' Resolves the actual embedded MDI client canvas before resizing the legacy cpanel form.
    ''' </summary>
    Private Function GetMdiClientArea(parentForm As Form) As Rectangle
        ' Returns the client rectangle of the first MdiClient among the form's direct controls,
        ' which excludes docked menus and toolbars. A form without one yields its own client
        ' rectangle, and a Nothing form yields Rectangle.Empty.
        If parentForm Is Nothing Then
            Return Rectangle.Empty
        End If

        For Each control As Control In parentForm.Controls
            Dim mdiClient As MdiClient = TryCast(control, MdiClient)
            If mdiClient IsNot Nothing Then
                Return mdiClient.ClientRectangle
            End If
        Next

        Return parentForm.ClientRectangle
    End Function

    ''' <summary>
    ''' Loads classic native CPanel form Sk_FrmCpanel into the main area of the MDI parent.
    ''' </summary>
    ''' <remarks>
    ''' CPanel acts as the default container/background host for this flow.
    ''' The form must be shown and sized consistently before any menu payload forms are mounted.
    ''' </remarks>
    Public Function SK_LoadCpanelForm(ByRef P_Frm As Form)
        ' On Error Resume Next makes every failing statement below be skipped while execution
        ' continues, so success is judged afterwards by whether the form ended up visible, not by
        ' any single step.
        On Error Resume Next
        Err.Clear()
        ' Three checks hand the host over to the managed dashboard first: a forced-managed marker,
        ' a missing registered grid control, and a form that cannot be created. Each one returns
        ' without touching the classic form.
        If ManagedHomeDashboard.ShouldForceManagedHomeDashboard() Then
            ManagedHomeDashboard.ShowManagedHomeDashboard(P_Frm,
                "The managed dashboard was selected by the local UseManagedDashboard.txt or ErrorLoga.txt marker file.")
            Return Nothing
        End If
        If Not LegacyActiveXSupport.IsLegacyMshFlexGridControlAvailable() Then
            ManagedHomeDashboard.ShowManagedHomeDashboard(P_Frm,
                "The classic dashboard requires the Windows MSHFLXGD.OCX control, which is not currently registered.")
            Return Nothing
        End If

        Dim lversion As String = ""
        Dim pmsExePath As String = ""
        Dim pmsAccdbPath As String = ""

        Dim fs, pmsaccdbfs, pmsexefs
        Dim pmsAccdbFile
        Dim pmsExeFile

        Dim pmsExeVisiblePath As String = ""
        Dim Sk_FrmCpanel As Sk_FrmCpanel = Nothing
        Dim cpanelLoadError As String = String.Empty
        If Not TryCreateLegacyCpanelForm(Sk_FrmCpanel, cpanelLoadError) Then
            ManagedHomeDashboard.ShowManagedHomeDashboard(P_Frm, "The classic dashboard could not be created. " & cpanelLoadError)
            Return Nothing
        End If

        ' The form is placed at the origin and stretched over the MDI client area; when that area
        ' has no size, the parent's ClientSize is used instead.
        Dim hostClientArea As Rectangle = GetMdiClientArea(P_Frm)
        With Sk_FrmCpanel
            .MdiParent = P_Frm
            .StartPosition = FormStartPosition.Manual
            .WindowState = FormWindowState.Normal
            .Left = 0
            .Top = 0

            If hostClientArea.Width > 0 AndAlso hostClientArea.Height > 0 Then
                .Width = hostClientArea.Width
                .Height = hostClientArea.Height
            Else
                .Width = P_Frm.ClientSize.Width
                .Height = P_Frm.ClientSize.Height
            End If

            ' Picture2 takes the width left after 4300 units for the other content, and both
            ' pictures fill the full height.
            .Picture2.Width = .Width - 4300
            .Picture1.Height = .Height
            .Picture2.Height = .Height

            .Label2.Text = Format(Today, "ddd, d MMM. yyyy")
            .Label4.Text = Format(TimeOfDay, "hh:mm:ss tt")
            ' These helpers write through the My.Forms default instance. TryCreateLegacyCpanelForm
            ' obtained that same instance, so their changes land on the form being configured
            ' here.
            AS_CompanyInformation_230811()
            AS_SetImgAccordintToResolutionChange_230811(Sk_FrmCpanel)
            .Label22.Text = My.Application.Info.Title  'to get name in mainform
            lversion = System.Windows.Forms.Application.ExecutablePath  '---path where exe is exist---.
            ' FileVersion is parsed and reformatted through Version, so the label gets a
            ' normalized dotted version of the running executable.
            lversion = Version.Parse(FileVersionInfo.GetVersionInfo(lversion).FileVersion).ToString
            .Label23.Text = "Version " & lversion
            ' Label25 shows the executable's folder; a folder starting with '\\' is a network
            ' share path and is shown in red.
            pmsExePath = Application.ExecutablePath.Substring(0, Application.ExecutablePath.LastIndexOf("\"))
            .Label25.Text = pmsExePath.Trim
            If pmsExePath.Substring(0, 2).Trim = "\\" Then
                .Label25.ForeColor = Color.Red
            End If

            .Label26.Text = fileName & ".accdb"
            ' A late-bound scripting FileSystemObject supplies the modification dates of the
            ' database file named by fileName plus '.accdb' and of the executable under WArea. If
            ' either file is missing, that statement fails and is skipped.
            fs = CreateObject("Scripting.FilesystemObject")
            pmsAccdbPath = fileName & ".accdb"

            pmsAccdbFile = fs.GetFile(pmsAccdbPath)
            .Label27.Text = Format(pmsAccdbFile.DateLastModified, "dd MMM yyyy")

            .Label24.Text = LoginOperator
            .Label30.Text = ""
            pmsExeVisiblePath = WArea & "\" & My.Application.Info.AssemblyName
            pmsExePath = pmsExeVisiblePath & ".exe"

            pmsExeFile = fs.GetFile(pmsExePath)

            ' The executable's modification date is appended after the version as ' - dd/MM/yyyy'.
            .Label23.Text = .Label23.Text & " - " & Format(pmsExeFile.DateLastModified, "dd/MM/yyyy")

            ' The combo list and the quick-access icons are filled before the form is shown;
            ' asSetIcon also refreshes the cached quick menus.
            Sk_AddCombolist()

            Call asSetIcon()

            .Visible = True
            .Show()
            .BringToFront()
            .Focus()
        End With
        ' A visible, undisposed form counts as success and closes any managed dashboard shown
        ' earlier; otherwise the pending error description is shown in the managed dashboard.
        If Sk_FrmCpanel IsNot Nothing AndAlso Not Sk_FrmCpanel.IsDisposed AndAlso Sk_FrmCpanel.Visible Then
            ManagedHomeDashboard.CloseManagedHomeDashboard()
            Exit Function
        End If

        Dim cpanelError As String = Err().Description
        Err.Clear()
        ManagedHomeDashboard.ShowManagedHomeDashboard(P_Frm, "The classic dashboard did not finish loading. " & cpanelError)
        Return Nothing

        pmsExePath = Nothing
        pmsAccdbPath = Nothing
        fs = Nothing
        pmsaccdbfs = Nothing
        pmsexefs = Nothing
        pmsAccdbFile = Nothing
        pmsExeFile = Nothing
        pmsExeVisiblePath = Nothing
        Exit Function
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume Next
        End If
    End Function

    ''' <summary>
    ''' Creates the legacy cpanel form without letting WinForms designer references abort managed startup.
    ''' </summary>
    Private Function TryCreateLegacyCpanelForm(ByRef cpanelForm As Sk_FrmCpanel, ByRef errorMessage As String) As Boolean
        ' Reading My.Forms.Sk_FrmCpanel creates the default instance on first access, so
        ' constructor or designer failures surface here; they are logged and returned as
        ' errorMessage with a False result. A later read returns the same instance until it is
        ' disposed.
        cpanelForm = Nothing
        errorMessage = String.Empty

        Try
            cpanelForm = My.Forms.Sk_FrmCpanel
            Return cpanelForm IsNot Nothing
        Catch ex As Exception
            errorMessage = ex.Message
            GlobalErrorHandler.LogMessage(ex.Message, "TryCreateLegacyCpanelForm", "SK_ModCpanel.vb")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills the cpanel command combo list.
    ''' </summary>
    Public Sub Sk_AddCombolist()
        ' Errors are skipped, so a failure partway leaves the items added so far. Values 1 to 18
        ' follow the same order as the built-in quick-access list.
        On Error Resume Next
        With My.Forms.Sk_FrmCpanel.Combo1
            .Items.Clear()
            .Items.Add(New ComboBoxItem("Sale", 1))
            .Items.Add(New ComboBoxItem("Purchase", 2))
            .Items.Add(New ComboBoxItem("Products", 3))
            .Items.Add(New ComboBoxItem("Account Master", 4))
            .Items.Add(New ComboBoxItem("Money Receipt", 5))
            .Items.Add(New ComboBoxItem("Voucher", 6))
            .Items.Add(New ComboBoxItem("Journal", 7))
            .Items.Add(New ComboBoxItem("Stock Query", 8))
            .Items.Add(New ComboBoxItem("SIA Report", 9))
            .Items.Add(New ComboBoxItem("Special Report", 10))
            .Items.Add(New ComboBoxItem("DMW Report", 11))
            .Items.Add(New ComboBoxItem("Message & Remarks", 12))
            .Items.Add(New ComboBoxItem("Calculator", 13))
            .Items.Add(New ComboBoxItem("Change Password", 14))
            .Items.Add(New ComboBoxItem("Repair", 15))
            .Items.Add(New ComboBoxItem("Re-Arrangement", 16))
            .Items.Add(New ComboBoxItem("Data Maintenance", 17))
            .Items.Add(New ComboBoxItem("Exit", 18))

        End With
    End Sub

    ''' <summary>
    ''' ToString returns Text, so the ComboBox shows the caption while Value carries the item's
    ''' position number.
    ''' </summary>
    Public Class ComboBoxItem
        Public Property Text As String
        Public Property Value As Integer

        Public Sub New(text As String, value As Integer)
            Me.Text = text
            Me.Value = value
        End Sub

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>
    ''' Parses quick-access tags: cpanel://menu URIs, menu= queries, pipe payloads or plain menu names.
    ''' </summary>
    Private Function ParseCpanelMenuTag(rawTag As String) _
        As CpanelParsedTarget

        Dim menuAction As String = String.Empty
        Dim payload As String = String.Empty

        ' A blank tag returns an empty action and payload, which callers treat as nothing to open.
        If Len(Trim(rawTag)) = 0 Then
            Return New CpanelParsedTarget(menuAction, payload, rawTag)
        End If

        Dim tagValue As String = Trim(rawTag)

        If LCase(tagValue).StartsWith("cpanel://") Then
            Dim tagUri As Uri = Nothing
            ' An unparsable URI leaves both parts empty. Uri.Query keeps its leading '?', which
            ' ParseQueryValue strips; 'action' is read only when 'menu' is blank.
            If System.Uri.TryCreate(tagValue, UriKind.Absolute, tagUri) AndAlso LCase(tagUri.Scheme) = "cpanel" Then
                Dim query As String = If(tagUri.Query, String.Empty)
                menuAction = ParseQueryValue(query, "menu")
                payload = ParseQueryValue(query, "payload")
                If Len(Trim(menuAction)) = 0 Then
                    menuAction = ParseQueryValue(query, "action")
                End If
            End If
        ElseIf LCase(tagValue).StartsWith("menu=") Then
            ' Prefixing '?' lets the same query parser read 'menu=x&payload=y'.
            Dim queryLike As String = "?" & tagValue
            menuAction = ParseQueryValue(queryLike, "menu")
            payload = ParseQueryValue(queryLike, "payload")
            If Len(Trim(menuAction)) = 0 Then
                menuAction = ParseQueryValue(queryLike, "action")
            End If

            If Len(Trim(menuAction)) = 0 Then
                ' This fallback removes the literal lowercase 'menu=' and keeps the text before
                ' the first '&'.
                menuAction = Replace(tagValue, "menu=", "", 1, -1, vbBinaryCompare)
                If InStr(menuAction, "&") > 0 Then
                    menuAction = Trim(Split(menuAction, "&")(0))
                End If
            End If
        ElseIf InStr(tagValue, "|") > 0 Then
            Dim legacyParts() As String = Split(tagValue, "|")
            menuAction = Trim(legacyParts(0))
            If UBound(legacyParts) >= 1 Then
                payload = Trim(legacyParts(1))
                If UBound(legacyParts) > 1 Then
                    payload = String.Join("|", legacyParts, 1, UBound(legacyParts))
                End If
            End If
        Else
            menuAction = tagValue
        End If

        Return New CpanelParsedTarget(menuAction, payload, rawTag)
    End Function

    ''' <summary>
    ''' Returns the unescaped value of the first pair whose trimmed key equals key, ignoring case. A
    ''' key with no '=' gives an empty value, and so does an absent key. Only the text between the
    ''' first and second '=' of a pair is used, and '+' is read as a space before unescaping, so
    ''' 'payload=A+B%26C' yields 'A B&amp;C'.
    ''' </summary>
    Private Function ParseQueryValue(query As String, key As String) As String
        Dim value As String = String.Empty
        If Len(Trim(query)) = 0 Then Return value

        Dim queryWork As String = Trim(query)
        If Left(queryWork, 1) = "?" Then queryWork = Mid(queryWork, 2)

        Dim pairs() As String = Split(queryWork, "&")
        Dim pair As String
        For Each part As String In pairs
            pair = Trim(part)
            If Len(Trim(pair)) = 0 Then Continue For

            Dim kv() As String = Split(pair, "=")
            If UBound(kv) >= 0 Then
                If Trim(kv(0)).ToLower = key.ToLower Then
                    If UBound(kv) > 0 Then
                        value = System.Uri.UnescapeDataString(Replace(kv(1), "+", "%20"))
                    Else
                        value = String.Empty
                    End If
                    Exit For
                End If
            End If
        Next

        Return value
    End Function


    ''' <summary>
    ''' Reads a member named by the action from the host form, late-bound, so a menu item exposed as
    ''' a form property, such as one named mnusaleent, can be clicked. A ToolStripItem is clicked
    ''' directly and any other object gets a late-bound PerformClick. Any error, including a missing
    ''' member, returns False so the caller tries the next route.
    ''' </summary>
    Private Function TryOpenMenuActionByHost(hostForm As Object, parsed As CpanelParsedTarget) As Boolean
        On Error GoTo L0

        '------------- menu action dispatch may resolve as menu property (ToolStripItem/legacy MDI object) ---

        If hostForm Is Nothing Then Return False

        Dim actionItem As Object = CallByName(hostForm, parsed.MenuAction, vbGet)

        If IsNothing(actionItem) Then Return False

        If TypeOf actionItem Is ToolStripItem Then
            DirectCast(actionItem, ToolStripItem).PerformClick()
            Return True
        End If

        CallByName(actionItem, "PerformClick", vbMethod)
        Return True
L0:
        Return False
    End Function


    ''' <summary>
    ''' Looks up an instance method, public or not, whose name matches the action ignoring case,
    ''' taking the first one GetMethods reports. Zero-parameter methods get no arguments,
    ''' one-parameter methods get the payload, and two-parameter methods get the payload and an
    ''' empty string, each converted to the parameter type. More parameters, a missing method or any
    ''' invoke error return False.
    ''' </summary>
    Private Function TryOpenMethodByHost(hostForm As Object, parsed As CpanelParsedTarget) As Boolean
        On Error GoTo L0

        '------------- fallback for older form entry points that need parameterized action parsing here----

        If hostForm Is Nothing Then Return False

        Dim argumentTypes As System.Type = hostForm.GetType()
        Dim targetMethodName As String = parsed.MenuAction
        Dim methods As System.Reflection.MethodInfo() = argumentTypes.GetMethods(System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic)
        Dim selectedMethod As System.Reflection.MethodInfo = Nothing
        Dim paramCountHint As Integer

        For Each candidateMethod As System.Reflection.MethodInfo In methods
            If LCase(candidateMethod.Name) = LCase(targetMethodName) Then
                selectedMethod = candidateMethod
                Exit For
            End If
        Next

        If selectedMethod Is Nothing Then Return False

        paramCountHint = selectedMethod.GetParameters().Length
        Dim methodArguments() As Object = Nothing
        If paramCountHint = 0 Then
            methodArguments = Nothing
        ElseIf paramCountHint = 1 Then
            Dim p0Type As System.Type = selectedMethod.GetParameters()(0).ParameterType
            methodArguments = New Object() {
                                BuildParameterValue(parsed.Payload, p0Type)
                            }
        ElseIf paramCountHint = 2 Then
            Dim p0 As System.Type = selectedMethod.GetParameters()(0).ParameterType
            Dim p1 As System.Type = selectedMethod.GetParameters()(1).ParameterType
            methodArguments = New Object() {
                                BuildParameterValue(parsed.Payload, p0),
                                BuildParameterValue(String.Empty, p1)
                            }
        Else
            Return False
        End If

        selectedMethod.Invoke(hostForm, methodArguments)
        Return True
L0:
        Return False
    End Function


    ''' <summary>
    ''' Converts tag text to a parameter type. String, Object or no type keep the text; Boolean is
    ''' True only for '1', 'true' or 'yes' in any case; Integer goes through Val, so '12abc' gives
    ''' 12. Other types use Convert.ChangeType, and a failed conversion returns the original text.
    ''' </summary>
    Private Function BuildParameterValue(rawValue As String, targetType As System.Type) As Object
        On Error GoTo L0
        'simple parameter conversion
        If targetType Is GetType(String) OrElse targetType Is Nothing Then
            Return rawValue
        ElseIf targetType Is GetType(Boolean) Then
            If Len(Trim(rawValue)) = 0 Then Return False

            If LCase(rawValue) = "1" Or LCase(rawValue) = "true" Or LCase(rawValue) = "yes" Then
                Return True
            Else
                Return False
            End If
        ElseIf targetType Is GetType(Integer) Or targetType Is GetType(Int32) Then
            Return Val(rawValue)
        ElseIf targetType Is GetType(Object) Then
            Return rawValue
        End If

        Return Convert.ChangeType(rawValue, targetType)
L0:
        Return rawValue
    End Function
    ''' <summary>
    ''' Resolves the sort group of a quick-access menu from its text.
    ''' </summary>
    Private Function ResolveMenuSortGroup(textHint As String, rules As List(Of CpanelMenuRule)) As String
        ' Returns the group of the first rule, in list order, whose trimmed, lower-cased token
        ' occurs anywhere in the space-padded, lower-cased text. Rules with no tokens are skipped,
        ' and no match gives 'General'.
        Dim checkText As String = LCase(" " & textHint & " ")
        For Each rule As CpanelMenuRule In rules
            Dim aliasIndex As Integer = 0
            If rule.MatchTokens Is Nothing Then Continue For

            For aliasIndex = 0 To UBound(rule.MatchTokens)
                Dim token As String = Trim(LCase(rule.MatchTokens(aliasIndex)))
                If token = String.Empty Then Continue For
                If InStr(checkText, token) > 0 Then
                    Return rule.SortGroupName
                End If
            Next
        Next

        Return "General"
    End Function

    ''' <summary>
    ''' Calculates deterministic sort weight from known top/discount/bottom groups in arrange menu.
    ''' </summary>
    Private Function ResolveMenuSortWeight(sortText As String, defaultOrder As Integer, rules As List(Of CpanelMenuRule), ByRef groupName As String) As Integer
        ' Rules are scanned in list order and the first token found wins, so the built-in rules,
        ' added first, take priority over parameter rules. A token matches as a substring, e.g.
        ' 'bill' also matches 'Billing', and untrimmed tokens keep their spaces. The result is the
        ' rule's BaseOrder plus defaultOrder; e.g. a caption containing 'discount' at row 3 gives
        ' 45003 in group 'Discount'.
        Dim groupOrder As New Dictionary(Of String, Integer)
        Dim matchedOrder As Integer = defaultOrder + 50000
        groupName = "General"

        'to set default order of group
        groupOrder("Top") = 2000
        ' The bases leave wide gaps (Top 2000, Discount 45000, General 60000, AcceptModify 90000,
        ' Bottom 97000), so adding row positions keeps the groups apart unless a list has
        ' thousands of rows.
        groupOrder("Discount") = 45000
        groupOrder("AcceptModify") = 90000
        groupOrder("General") = 60000
        groupOrder("Bottom") = 97000

        For Each rule As CpanelMenuRule In rules
            If rule.MatchTokens Is Nothing Then Continue For
            If rule.MatchTokens.Length = 0 Then Continue For

            For Each token As String In rule.MatchTokens
                If Len(Trim(token)) = 0 Then Continue For
                If InStr(LCase(" " & sortText & " "), LCase(" " & token & " ")) > 0 OrElse
                   InStr(LCase(sortText), LCase(token)) > 0 Then
                    matchedOrder = rule.BaseOrder + defaultOrder
                    groupName = rule.SortGroupName
                    Return matchedOrder
                End If
            Next
        Next

        ' Unmatched text keeps groupName 'General', so it returns 60000 plus its position, e.g.
        ' 60005 for row 5.
        If groupOrder.ContainsKey(groupName) Then
            Return groupOrder(groupName) + defaultOrder
        End If
        Return matchedOrder
    End Function

    ''' <summary>
    ''' Builds menu sort rules from the built-in defaults and the parameter settings.
    ''' </summary>
    Private Function BuildCpanelMenuSortRules() As List(Of CpanelMenuRule)
        ' Built-in rules come first: Top for bill or series, Discount for discount, and
        ' AcceptModify for accept or modify. Parameter rows are appended after them, so for a
        ' token present in both, the built-in rule still wins.
        Dim sortRules As New List(Of CpanelMenuRule)

        sortRules.Add(New CpanelMenuRule("Top", 2000, New String() {"bill series", "series", "bill"}))
        sortRules.Add(New CpanelMenuRule("Discount", 45000, New String() {"discount"}))
        sortRules.Add(New CpanelMenuRule("AcceptModify", 90000, New String() {"accept", "modify"}))

        Dim settingsRows() As DataRow = Nothing
        Dim arrangementRule As String = String.Empty

        Try
            ' Every parameter row is read; a failed read keeps only the built-in rules.
            settingsRows = KbModCommonForAll.GetParameter2DataTable("1=1", False, 0, False)
        Catch
            settingsRows = Nothing
        End Try

        If settingsRows Is Nothing Then
            Return sortRules
        End If

        ' Field names are matched trimmed and lower-cased. List values are split on '|', ';' and
        ' ',', so 'gst|tax;cess' gives the tokens gst, tax and cess. A row that throws while being
        ' read is skipped without affecting the others.
        For Each row As DataRow In settingsRows
            Dim fieldName As String
            Try
                If IsDBNull(row("fieldname1")) Then Continue For
                fieldName = LCase(Trim(row("fieldname1").ToString()))
                If Len(fieldName) = 0 Then Continue For

                If fieldName = "cpanel_menu_arrange" Then
                    If Not IsDBNull(row("fieldvalue1")) Then
                        arrangementRule = Trim(row("fieldvalue1").ToString())
                        ' cpanel_menu_arrange holds free text with several keyed rules, which
                        ' ParseRuleFromFreeText turns into separate rules.
                        ParseRuleFromFreeText(arrangementRule, sortRules)
                    End If
                ElseIf fieldName = "cpanel_menu_arrange_top" Or fieldName = "cpanel_menu_arrange_top_" Or fieldName = "cpanel_top" Then
                    If Not IsDBNull(row("fieldvalue1")) Then
                        sortRules.Add(New CpanelMenuRule("Top", 2000, Split(Replace(Replace(row("fieldvalue1").ToString(), "|", ","), ";", ","), ",")))
                    End If
                ElseIf fieldName = "cpanel_menu_arrange_discount" Or fieldName = "cpanel_discount" Then
                    If Not IsDBNull(row("fieldvalue1")) Then
                        sortRules.Add(New CpanelMenuRule("Discount", 45000, Split(Replace(Replace(row("fieldvalue1").ToString(), "|", ","), ";", ","), ",")))
                    End If
                ElseIf fieldName = "cpanel_menu_arrange_acceptmodify" Or fieldName = "cpanel_acceptmodify" Then
                    If Not IsDBNull(row("fieldvalue1")) Then
                        sortRules.Add(New CpanelMenuRule("AcceptModify", 90000, Split(Replace(Replace(row("fieldvalue1").ToString(), "|", ","), ";", ","), ",")))
                    End If
                ElseIf fieldName = "cpanel_menu_arrange_bottom" Then
                    If Not IsDBNull(row("fieldvalue1")) Then
                        sortRules.Add(New CpanelMenuRule("Bottom", 97000, Split(Replace(Replace(row("fieldvalue1").ToString(), "|", ","), ";", ","), ",")))
                    End If
                End If
            Catch ex As Exception
                'user defind setting read error
            End Try
        Next

        Return sortRules
    End Function

    ''' <summary>
    ''' Parses free text like 'top: bill, series; discount=disc offer' into rules. Entries are split
    ''' on ';', and each is split on ':' or else '=' into key and value; entries lacking either part
    ''' are skipped. A value containing ',' or '|' splits on those and on line breaks, otherwise on
    ''' spaces, so the example gives Top tokens 'bill' and ' series' and Discount tokens 'disc' and
    ''' 'offer'.
    ''' </summary>
    Private Sub ParseRuleFromFreeText(freeText As String, ByRef rules As List(Of CpanelMenuRule))
        Dim options As String() = Split(freeText, ";")
        If Len(Trim(freeText)) = 0 Then Return

        Dim i As Integer
        For i = 0 To UBound(options)
            Dim ruleText As String = Trim(options(i))
            If Len(ruleText) = 0 Then Continue For

            Dim kv() As String = Split(ruleText, ":")
            Dim ruleKey As String
            Dim ruleValue As String

            If UBound(kv) >= 1 Then
                ruleKey = Trim(LCase(kv(0)))
                ruleValue = Trim(kv(1))
            Else
                kv = Split(ruleText, "=")
                If UBound(kv) >= 1 Then
                    ruleKey = Trim(LCase(kv(0)))
                    ruleValue = Trim(kv(1))
                Else
                    Continue For
                End If
            End If

            If Len(ruleKey) = 0 Or Len(ruleValue) = 0 Then Continue For

            Dim tokens() As String
            If Not ruleValue.Contains(",") And Not ruleValue.Contains("|") Then
                tokens = Split(ruleValue, " ")
            Else
                tokens = Split(Replace(Replace(ruleValue, "|", ","), vbCrLf, ","), ",")
            End If

            ' The key is tested by substring, in this order: 'top' gives Top at 2000; 'discount'
            ' gives Discount at 45000; 'bottom', 'accept' or 'modify' give group AcceptModify at
            ' 97000; any other key gives General at 60000.
            Dim sortBase As Integer = 0
            If InStr(ruleKey, "top") > 0 Then
                sortBase = 2000
                rules.Add(New CpanelMenuRule("Top", sortBase, tokens))
            ElseIf InStr(ruleKey, "discount") > 0 Then
                sortBase = 45000
                rules.Add(New CpanelMenuRule("Discount", sortBase, tokens))
            ElseIf InStr(ruleKey, "bottom") > 0 Or InStr(ruleKey, "accept") > 0 Or InStr(ruleKey, "modify") > 0 Then
                sortBase = 97000
                rules.Add(New CpanelMenuRule("AcceptModify", sortBase, tokens))
            Else
                sortBase = 60000
                rules.Add(New CpanelMenuRule("General", sortBase, tokens))
            End If

        Next
    End Sub

    ''' <summary>
    ''' One sort rule: a group name, a base weight that is added to a row position, and tokens
    ''' matched as substrings. The token array may be Nothing or hold blanks, which both matchers
    ''' skip.
    ''' </summary>
    Private Structure CpanelMenuRule
        Public Property SortGroupName As String
        Public Property BaseOrder As Integer
        Public Property MatchTokens As String()

        Public Sub New(sortGroupName As String, baseOrder As Integer, matchTokens As String())
            Me.SortGroupName = sortGroupName
            Me.BaseOrder = baseOrder
            Me.MatchTokens = matchTokens
        End Sub
    End Structure

    ''' <summary>
    ''' Starts classic menu shortcut from quick-access controls using tag parser rules.
    ''' <list type="bullet">
    ''' <item>Tag forms supported: cpanel://menu?... , 'menu=xxx', 'xxx|payload', plain menu name.</item>
    ''' <item>MDIForm1 menu items are preferred first.</item>
    ''' <item>Fallback to Form11 for older call signatures in compatibility mode.</item>
    ''' </list>
    ''' </summary>
    Public Function Sk_ShowRelatedForm(ByRef asMenu) As Object


        Dim tagValue As String = String.Empty
        ' The tag comes from a ListViewItem's Tag, from the string itself, or from the Tag
        ' property of any other object found by reflection. A missing or blank tag, or one without
        ' an action, ends without dispatch.
        If asMenu Is Nothing Then Return Nothing

        Dim lvItem As ListViewItem
        If TypeOf asMenu Is ListViewItem Then
            lvItem = CType(asMenu, ListViewItem)
            If lvItem Is Nothing OrElse lvItem.Tag Is Nothing Then Exit Function
            tagValue = CType(lvItem.Tag, String)
        ElseIf TypeOf asMenu Is String Then
            tagValue = CType(asMenu, String)
        Else
            Dim propInfo As Reflection.PropertyInfo = asMenu.GetType().GetProperty("Tag")
            If propInfo IsNot Nothing Then
                Dim objValue As Object = propInfo.GetValue(asMenu, Nothing)
                If objValue IsNot Nothing Then
                    tagValue = CType(objValue, String)
                End If
            End If
        End If

        If Len(Trim(tagValue)) = 0 Then Exit Function

        Dim parseTarget As CpanelParsedTarget = ParseCpanelMenuTag(tagValue)
        If Len(Trim(parseTarget.MenuAction)) = 0 Then Exit Function

        ' The last action and payload are recorded before dispatch, so the form or handler that
        ' opens can read them through CpanelLastAction and CpanelLastPayload.
        _cpanelLastAction = parseTarget.MenuAction
        _cpanelLastPayload = parseTarget.Payload

        ' Routes are tried in this order and stop at the first success: a member on MDIForm1, a
        ' member on Form11, then a method on MDIForm1 and then on Form11.
        Dim ok As Boolean = TryOpenMenuActionByHost(MDIForm1, parseTarget)

        If Not ok Then
            ok = TryOpenMenuActionByHost(Form11, parseTarget)
        End If

        If Not ok Then
            ok = TryOpenMethodByHost(MDIForm1, parseTarget)
        End If

        If Not ok Then
            ok = TryOpenMethodByHost(Form11, parseTarget)
        End If

        lvItem = Nothing
        parseTarget = Nothing
        ok = False
    End Function

    ''' <summary>
    ''' Reads the company snapshot and writes it to the classic form's header labels. The backing
    ''' field m_Sk_FrmCpanel is checked so that no default form instance is created when none
    ''' exists; errors are skipped.
    ''' </summary>
    Public Sub AS_CompanyInformation_230811() 'Company information
        On Error Resume Next

        Dim companySnapshot As CpanelCompanySnapshot = LoadCpanelCompanySnapshot()

        If My.Forms.m_Sk_FrmCpanel Is Nothing OrElse My.Forms.Sk_FrmCpanel.IsDisposed Then Exit Sub
        ' '&' is doubled so the label shows it literally instead of treating it as a mnemonic
        ' marker; a resulting text longer than 20 characters is drawn at size 12.
        My.Forms.Sk_FrmCpanel.Label19.Text = Replace(companySnapshot.CompanyName, "&", "&&")
        If My.Forms.Sk_FrmCpanel.Label19.Text.Length > 20 Then
            My.Forms.Sk_FrmCpanel.Label19.Font = Microsoft.VisualBasic.Compatibility.VB6.Support.FontChangeSize(My.Forms.Sk_FrmCpanel.Label19.Font, 12)
        End If
        My.Forms.Sk_FrmCpanel.Label20.Text = companySnapshot.AddressText
    End Sub

    ''' <summary>
    ''' Shows Image11 and copies ImageList5 entries 4 to 7 into Image4 to Image7, each only when the
    ''' list holds that index; with 6 images, only Image4 and Image5 change.
    ''' </summary>
    Public Sub AS_SetImgAccordintToResolutionChange_230811(objfrmCpanel As Sk_FrmCpanel)
        On Error Resume Next
        If objfrmCpanel Is Nothing OrElse objfrmCpanel.IsDisposed Then Exit Sub
        objfrmCpanel.Image11.Visible = True

        If objfrmCpanel.ImageList5.Images.Count > 4 Then objfrmCpanel.Image4.Image = objfrmCpanel.ImageList5.Images(4)
        If objfrmCpanel.ImageList5.Images.Count > 5 Then objfrmCpanel.Image5.Image = objfrmCpanel.ImageList5.Images(5)
        If objfrmCpanel.ImageList5.Images.Count > 6 Then objfrmCpanel.Image6.Image = objfrmCpanel.ImageList5.Images(6)
        If objfrmCpanel.ImageList5.Images.Count > 7 Then objfrmCpanel.Image7.Image = objfrmCpanel.ImageList5.Images(7)
    End Sub

    ''' <summary>
    ''' Downloads a settings file through the passed internet transfer object into WArea. It issues
    ''' a GET, keeps the UI responsive with DoEvents until the request ends, reads Content-length
    ''' and writes the body in chunks of at most 1024 bytes; e.g. 2500 bytes arrive as 1024, 1024
    ''' and 452.
    ''' </summary>
    Public Function AS_DownLoadFile_PMSSettingFile(ByRef Inet1) As Boolean
        Dim h As Integer
        Dim arr() As Byte
        Dim x As Integer
        Dim Y As Integer
        Dim Temp
        On Error GoTo Err_
        Dim lproblem As Boolean
        lproblem = False
        Inet1.Execute("http://www.settings-host.example/db/ENCpmsdesksetting.txt", "GET")
        Do While Inet1.StillExecuting
            System.Windows.Forms.Application.DoEvents()
        Loop
        x = Inet1.GetHeader("Content-length")
        Y = x
        h = FreeFile
        FileOpen(h, WArea & "\ENCpmsdesksetting.txt", OpenMode.Binary, OpenAccess.Write)
        While Y <> 0
            If Y > 1024 Then
                arr = Inet1.GetChunk(1024, Temp.DataTypeConstants.icByteArray)
                Y = Y - 1024
            Else
                arr = Inet1.GetChunk(Y, Temp.DataTypeConstants.icByteArray)
                Y = 0
            End If
            FilePut(h, arr)
        End While
        FileClose(h)
        lproblem = True
        AS_DownLoadFile_PMSSettingFile = True
        Exit Function
        Temp = Nothing
        lproblem = False
        x = Nothing
        Y = Nothing
        h = Nothing
        arr = Nothing
        Exit Function
' Lock or update-conflict errors wait two seconds and retry the failing statement; other errors
' skip to the next statement.
Err_:
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' Returns the captions of open forms other than MDIForm1, the cpanel form and the online
    ''' complaints form, whose names are compared in upper case. The captions are joined by ', ',
    ''' and an empty string means no other form is open.
    ''' </summary>
    Public Function AS_CheckOpenedForm_291011() As String
        On Error Resume Next
        Dim Frm As Form
        Dim lopenedform As Boolean = False
        Dim strfrmname As String = ""
        For Each Frm In My.Application.OpenForms
            If Frm.Name.ToUpper <> "MDIFORM1" And Frm.Name.ToUpper <> "SK_FRMCPANEL" And Frm.Name.ToUpper <> "AS_FRMONLINESERVICECOMPLAINTS" Then
                If strfrmname = "" Then
                    strfrmname = Frm.Text
                Else
                    strfrmname = strfrmname & ", " & Frm.Text
                End If
            End If
        Next
        AS_CheckOpenedForm_291011 = strfrmname
        lopenedform = Nothing
        strfrmname = Nothing

    End Function

    ''' <summary>
    ''' Asks wininet whether an internet connection exists. The function's return value is stored in
    ''' dwFlags, and only a value of 1 counts as connected; any error leaves False.
    ''' </summary>
    Public Function CheckNetConnection() As Boolean
        On Error Resume Next
        '
        'asks Windows whether an internet connection is available
        '
        Dim NetStatus As Boolean = False
        Dim sConnectionName As New Compatibility.VB6.FixedLengthString(255)
        Dim dwFlags As Integer

        dwFlags = InternetGetConnectedStateEx(dwFlags, sConnectionName.Value, 254, 0)

        If dwFlags = 1 Then
            NetStatus = True
        End If
        CheckNetConnection = NetStatus
        dwFlags = Nothing
    End Function


    Private Declare Function InternetGetConnectedStateEx Lib "wininet.dll" (ByRef lpdwFlags As Int32, ByVal lpszConnectionName As String, ByVal dwNameLen As Int16, ByVal dwReserved As Int32) As Int32

    Private Declare Function SetCapture Lib "user32" (ByVal hwnd As Integer) As Integer
    Private Declare Function ReleaseCapture Lib "user32" () As Integer
    Private Declare Function GetCapture Lib "user32" () As Integer

    ''' <summary>
    ''' Loads and caches the sorted quick menus, then rebuilds ListView1 with one large icon per
    ''' item, whose Tag is the canonical tag that Sk_ShowRelatedForm parses on click. The form check
    ''' uses the backing field, so no new form instance is created. The list is arranged to the left
    ''' with one-click activation and single selection.
    ''' </summary>
    Public Function asSetIcon() 'add command with icons
        On Error Resume Next
        Dim quickMenus As List(Of CpanelQuickMenuItem) = LoadCpanelQuickMenus()
        If My.Forms.m_Sk_FrmCpanel Is Nothing OrElse My.Forms.Sk_FrmCpanel.IsDisposed Then
            Return Nothing
        End If
        My.Forms.Sk_FrmCpanel.ListView1.Items.Clear()
        For Each menuItem As CpanelQuickMenuItem In quickMenus
            Dim listItem As ListViewItem = My.Forms.Sk_FrmCpanel.ListView1.Items.Add(menuItem.LabelText)
            listItem.ImageIndex = If(menuItem.ImageIndex > 0, menuItem.ImageIndex, 1)
            listItem.Tag = menuItem.RawTag
        Next

        If My.Forms.m_Sk_FrmCpanel Is Nothing OrElse My.Forms.Sk_FrmCpanel.IsDisposed Then
            Return Nothing
        End If
        My.Forms.Sk_FrmCpanel.wb2Bottom.Visible = False
        My.Forms.Sk_FrmCpanel.ListView1.Visible = True
        My.Forms.Sk_FrmCpanel.ListView1.View = System.Windows.Forms.View.LargeIcon

        My.Forms.Sk_FrmCpanel.ListView1.Activation = ItemActivation.OneClick
        My.Forms.Sk_FrmCpanel.ListView1.LabelWrap = True
        My.Forms.Sk_FrmCpanel.ListView1.MultiSelect = False
        My.Forms.Sk_FrmCpanel.ListView1.BringToFront()
        My.Forms.Sk_FrmCpanel.ListView1.ArrangeIcons(System.Windows.Forms.ListViewAlignment.Left)

    End Function

    ''' <summary>
    ''' Seeds cpanelmaster and cpaneldata, each only when that table is empty. The three comma lists
    ''' are parallel, so no caption, action or image entry may itself contain a comma.
    ''' </summary>
    Public Function asFillCPanelMasterForMaintanance()
        On Error GoTo Err_
        '
        'adddefault records on cpanel for maintanance
        '
        Dim rssk As ADODB.Recordset
        Dim ssql As String = ""
        Dim i As Integer
        Dim lcaption, laction As String
        Dim itempos As Integer
        Dim imageno As String
        Dim t() As String
        Dim t1() As String
        Dim t2() As String
        rssk = New ADODB.Recordset
        ssql = "select * from cpanelmaster"
        rssk.Open(ssql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        lcaption = ""
        laction = "" : imageno = ""
        laction = "mnusaleent,mnupurent,mnuprdent,mnupartyent,mnuaccmoneyent,mnuvocmainent,mnuaccjouent,mnuaccountacc,mnuutlrptana,mnuutlrptanareportff,mnurptdailysalecomp,mnuutlmessrema,mnuutlcalc,mnuutlchange,mnuutlrepair,mnuutldbcopy,mnuservicedatamaint,mnupurexit"
        lcaption = "SALE,PURCHASE,PRODUCTS,ACCOUNT MASTER,MONEY RECEIPT,VOUCHER,JOURNAL,STOCK QUERY,SIA REPORT,SPECIAL REPORT,DMW REPORT,MESSAGE & REMARKS,CALCULATOR,CHANGE PASSWORD,REPAIR,RE-ARRANGEMENT,DATA MAINTENANCE,EXIT"
        imageno = "23,37,38,39,40,41,25,42,43,44,45,46,32,33,15,48,10,51"

        t = Split(imageno, ",")
        t1 = Split(lcaption, ",")
        t2 = Split(laction, ",")

        If rssk.RecordCount = 0 Then
            itempos = 0
            For i = 1 To 17
                ssql = "Insert into cpanelmaster(itempos,itemname,menuname)values(" & itempos + 1 & ",'" & t1(i) & "','" & t2(i) & "')"
                G_Con.Execute(ssql)
                itempos = itempos + 1
            Next i
        End If
        If Not rssk Is Nothing Then
            rssk.Close()
        End If
        ssql = "select * from cpaneldata"
        rssk.Open(ssql, G_Con, ADODB.CursorTypeEnum.adOpenStatic)
        If rssk.RecordCount = 0 Then
            itempos = 0
            For i = 0 To 17
                ' Each cpaneldata row gets itempos from 1, the upper-case caption as itemname, a
                ' proper-case itemcaption, itemstatus 0 and the action as menuname, which is the
                ' form LoadCpanelQuickMenus reads.
                ssql = "Insert into cpaneldata(itempos,itemname,itemcaption,imageno,itemstatus,menuname)values(" & itempos + 1 & ",'" & t1(i) & "','" & StrConv(t1(i), vbProperCase) & "'," & t(i) & ",0,'" & t2(i) & "')"
                G_Con.Execute(ssql)
                itempos = itempos + 1
            Next i
        End If
        ssql = Nothing
        rssk = Nothing
        lcaption = Nothing : laction = Nothing
        imageno = Nothing
        t = Nothing
        t1 = Nothing : t2 = Nothing
        i = Nothing
        itempos = Nothing
        Exit Function
Err_:
        ' Lock or update-conflict errors wait two seconds and retry the statement; other errors
        ' skip to the next statement.
        If Err().Description.Contains("currently locked by user") Or Err().Description.Contains("Could not update") Then
            System.Threading.Thread.Sleep(2000)
            Resume
        End If
        Resume Next
    End Function

    ''' <summary>
    ''' True when a ToolStripMenuItem among MDIForm1's direct controls has exactly this name and is
    ''' visible; otherwise False.
    ''' </summary>
    Private Function asGetVisibleMenu(ByRef menuname As String) As Boolean
        Dim abool As Boolean = False
        Dim Ctrl As Object
        For Each Ctrl In MDIForm1.Controls
            If TypeOf Ctrl Is System.Windows.Forms.ToolStripMenuItem Then
                If Ctrl.Name = menuname Then
                    If Ctrl.Visible = True Then
                        abool = True
                        Exit For
                    End If
                End If
            End If
        Next Ctrl
        asGetVisibleMenu = abool
        Ctrl = Nothing
        abool = Nothing

    End Function
End Module
