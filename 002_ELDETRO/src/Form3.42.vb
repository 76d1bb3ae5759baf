' Adds behaviour to a Windows Forms form: focus handlers that select date and time text, a helper
' that zips a directory's files, and three lifting panels that grow over the form when their grid
' gets focus and shrink back when it leaves. A panel's expanded state is kept in its BackColor
' (Aqua when expanded, White when collapsed), and its original geometry is kept in Tag and the
' Accessible string properties, so the enter step must run before the exit step. The
' most-frequent-products panel also has two icons. Both post the visible grid rows, party details
' and company details as JSON to a community web service. One then confirms the upload; the other
' opens WhatsApp with a message that carries the returned share link.
Imports System.Text
Imports System.Net.Http 'http 
Imports System.Text.RegularExpressions 'For regular expression
Imports System.Net.Mail 'smtp code
Imports CrystalDecisions.CrystalReports.Engine 'crystal report
Imports CrystalDecisions.Shared
Imports Ionic.Zip 'Zip & Unzip
Imports System.IO 'fileio purpose
Imports System.Data.SqlClient
Imports System.Data.OleDb 'excel
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Class Form3
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The three panels also store their own geometry from before expansion, so that geometry
    ''' survives only while the panel's BackColor is Aqua.
    ''' </summary>
    Public WithEvents pnlTopInv As System.Windows.Forms.Panel
    Public WithEvents pnlMostFreqPrd As System.Windows.Forms.Panel
    Public WithEvents pnlSimilarPrd As System.Windows.Forms.Panel
    Public WithEvents dgSimilarPrd As System.Windows.Forms.DataGridView
    Public WithEvents dgMFP As System.Windows.Forms.DataGridView
    Public WithEvents Label48 As System.Windows.Forms.Label

    ''' <summary>
    ''' Selects all of the masked date only when JK_IsNullDate reports False for it, so a blank or
    ''' unset date is not highlighted on entry.
    ''' </summary>
    Private Sub Text6_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text6.GotFocus
        On Error Resume Next
        If Not JK_IsNullDate(Text6, 2) Then
            Text6.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the text is not a valid time and False when it is, so the name reads as
    ''' "is null". The text is parsed strictly as two-digit 12-hour hours, minutes, seconds and an
    ''' AM/PM designator, using the current culture because the provider is Nothing. For example,
    ''' "09:05:30 PM" gives False, while "9:05:30 PM" gives True because hh needs two digits.
    ''' </summary>
    Public Function JK_IsNullDatehhmmsstt(ByVal P_Msk As System.Windows.Forms.MaskedTextBox, Optional ByVal P_Type As Integer = 0) As Boolean
        Dim xTime = P_Msk.Text.Trim
        Dim TimeFormat As String = "hh:mm:ss tt"
        Dim timeResult As DateTime
        Try
            'Parse the time based on TimeFormat
            If DateTime.TryParseExact(xTime, TimeFormat, Nothing, Globalization.DateTimeStyles.None, timeResult) Then
                Return False
            Else
                'Not valid Time Format
                Return True
            End If


        Catch ex As Exception
            'Not valid Time Format
            MsgBox("Not Valid Time Format")
            Return True
        End Try

    End Function

    Private Sub txtTime_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTime.GotFocus
        On Error Resume Next
        ' The text is selected only when it already holds a valid hh:mm:ss tt time.
        If Not JK_IsNullDatehhmmsstt(txtTime, 1) Then
            txtTime.SelectAll()
        End If
    End Sub
    ''' <summary>
    ''' Writes every file directly under DirName into a sibling archive named DirName plus ".zip".
    ''' Subdirectories are not included. Any error, such as a missing directory or a locked target,
    ''' is caught and dropped, so the caller gets no result either way.
    ''' </summary>
    Private Function dmZipF2File(ByVal DirName As String)
        Try
            Dim ZipToUnpack As String 'zipped file name
            Dim DirectoryToUnzipTo As String 'unzipped file name
            Dim zFile As ZipFile
            Dim zDirectory As DirectoryInfo
            Dim UploadFile As String
            zFile = New ZipFile()
            'Create Zip file with same pid name 
            zDirectory = New DirectoryInfo(DirName)
            Dim fileList = zDirectory.GetFiles()
            For Each FileLoop In fileList
                'Zip all files and ignore path
                zFile.AddFile(FileLoop.FullName, "..\...\".ToString().Replace("..\...\", Nothing)) 'ignore path
            Next
            zFile.Save(DirName & ".zip")
            zFile.Dispose()
            zFile = Nothing

        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' Expands (inOut 1) or restores (inOut 2) one lifting panel: 1 is top invoices, 2 is most
    ''' frequent products, 3 is similar products. On expansion, the original geometry is saved into
    ''' spare string and object properties before any change, and the exit branch reads it back with
    ''' Val. Because of On Error Resume Next, a failing step is skipped and the following steps
    ''' still run.
    ''' </summary>
    Private Sub dmAdjustLiftingGrid(ByVal currentPanel As Integer, ByVal inOut As Integer)
        'inOut = 1 i.e. Enter 
        'inOut = 2 i.e. Exit


        On Error Resume Next
        If inOut = 1 Then
            If currentPanel = 1 Then
                ' Skipping when the panel is already Aqua stops a second GotFocus from overwriting
                ' the saved geometry with the enlarged values.
                If dmIsLiftingPanelExpanded(1) Then
                    pnlTopInv.BringToFront()
                    Exit Sub
                End If

                '1) Preserve Actual width of greed.
                pnlTopInv.Tag = pnlTopInv.Width

                'Preserve top of panel.
                pnlTopInv.AccessibleDescription = pnlTopInv.Top
                'preserve height of panel 
                pnlTopInv.AccessibleName = pnlTopInv.Height
                '2) Double the size of pannel.
                '3) KEEP Bottom of panel Fixed.
                pnlTopInv.Width = 792
                ' Moving the top up by one height and then doubling the height keeps the bottom
                ' edge in place. For example, top 400 and height 100 become top 300 and height
                ' 200, so the bottom stays at 500.
                pnlTopInv.Top = pnlTopInv.Top - pnlTopInv.Height
                pnlTopInv.Height = pnlTopInv.Height * 2
                ' The width ends as 787 in multi-window mode and 662 otherwise, after starting
                ' from 792.
                If pms.UseMultiWindow = True Then
                    pnlTopInv.Width = pnlTopInv.Width - 5
                Else
                    pnlTopInv.Width = pnlTopInv.Width - 130
                End If
                '4) Increase the width and Height of corresponding DataGridView by Reduce the size of that particular grid that make its scroll bars
                dgTopInv.Width = pnlTopInv.Width - 5
                dgTopInv.Height = pnlTopInv.Height - 25
                'Apply the BackColor...
                pnlTopInv.BackColor = Color.Aqua
                dgTopInv.BackColor = Color.Aqua
                dgTopInv.ScrollBars = ScrollBars.Both
                pnlTopInv.BringToFront()
            ElseIf currentPanel = 2 Then
                If dmIsLiftingPanelExpanded(2) Then
                    pnlMostFreqPrd.BringToFront()
                    Exit Sub
                End If

                '1) Preserve Actual width of greed.
                pnlMostFreqPrd.Tag = pnlMostFreqPrd.Width

                'Preserve top of panel.
                pnlMostFreqPrd.AccessibleDescription = pnlMostFreqPrd.Top
                'preserve height of panel 
                pnlMostFreqPrd.AccessibleName = pnlMostFreqPrd.Height
                '2) Enlarge the pannel.
                '3) KEEP Bottom of panel Fixed.
                pnlMostFreqPrd.Width = 549
                ' The top rises by one original height, but the height grows by a factor of 2.25.
                ' For example, top 400 and height 100 become top 300 and height 225.
                pnlMostFreqPrd.Top = pnlMostFreqPrd.Top - pnlMostFreqPrd.Height
                pnlMostFreqPrd.Height = pnlMostFreqPrd.Height * 2.25
                dmApplyLiftingGridLayout()
                '4) Increase the width and Height of corresponding DataGridView by Reduce the size of that particular grid that make its scroll bars
                dgMFP.Width = pnlMostFreqPrd.Width - 5
                dgMFP.Height = pnlMostFreqPrd.Height - 25
                'Apply the BackColor...
                pnlMostFreqPrd.BackColor = Color.Aqua
                pnlMostFreqPrd.BringToFront()
            ElseIf currentPanel = 3 Then
                If dmIsLiftingPanelExpanded(3) Then
                    pnlSimilarPrd.BringToFront()
                    Exit Sub
                End If
                '1) Preserve Actual width of greed.
                pnlSimilarPrd.Tag = pnlSimilarPrd.Width

                'Preserve top of panel.
                pnlSimilarPrd.AccessibleDescription = pnlSimilarPrd.Top
                'preserve height of panel 
                pnlSimilarPrd.AccessibleName = pnlSimilarPrd.Height

                'preserve left of pannel
                pnlSimilarPrd.AccessibleDefaultActionDescription = pnlSimilarPrd.Left
                '2) Double the size of pannel.
                '3) KEEP Bottom of panel Fixed.
                pnlSimilarPrd.Left = pnlSimilarPrd.Left - pnlSimilarPrd.Width
                pnlSimilarPrd.Top = pnlSimilarPrd.Top - pnlSimilarPrd.Height
                pnlSimilarPrd.Height = pnlSimilarPrd.Height * 2
                pnlSimilarPrd.Width = 626
                '4) Increase the width and Height of corresponding DataGridView by Reduce the size of that particular grid that make its scroll bars
                dgSimilarPrd.Width = pnlSimilarPrd.Width - 5
                dgSimilarPrd.Height = pnlSimilarPrd.Height - 25
                'Apply the BackColor...
                pnlSimilarPrd.BackColor = Color.Aqua
                pnlSimilarPrd.BringToFront()
            End If
        Else
            If currentPanel = 1 Then
                ' Restoring is skipped unless the panel is marked Aqua; otherwise Tag and the
                ' Accessible strings may hold nothing to restore.
                If Not dmIsLiftingPanelExpanded(1) Then Exit Sub

                ' Tag holds an Integer boxed as Object and converts back implicitly, while top and
                ' height come back from strings through Val.
                pnlTopInv.Width = pnlTopInv.Tag
                'adjust the top & height of panel...... 
                pnlTopInv.Top = Val(pnlTopInv.AccessibleDescription)
                pnlTopInv.Height = Val(pnlTopInv.AccessibleName)
                dgTopInv.Height = pnlTopInv.Height - 25
                dgTopInv.Width = pnlTopInv.Width - 5

                pnlTopInv.BackColor = Color.White
                dgTopInv.BackColor = Color.White
                dgTopInv.ScrollBars = ScrollBars.Both
                pnlTopInv.BringToFront()
            ElseIf currentPanel = 2 Then
                If Not dmIsLiftingPanelExpanded(2) Then Exit Sub
                pnlMostFreqPrd.Width = pnlMostFreqPrd.Tag
                pnlMostFreqPrd.Top = Val(pnlMostFreqPrd.AccessibleDescription)
                pnlMostFreqPrd.Height = Val(pnlMostFreqPrd.AccessibleName)
                dgMFP.Height = pnlMostFreqPrd.Height - 25
                ' For this panel, the grid height is set before dmApplyLiftingGridLayout runs and
                ' the width after it, matching the order used on expansion.
                dmApplyLiftingGridLayout()
                dgMFP.Width = pnlMostFreqPrd.Width - 5

                pnlMostFreqPrd.BackColor = Color.White
                pnlMostFreqPrd.BringToFront()
            ElseIf currentPanel = 3 Then
                If Not dmIsLiftingPanelExpanded(3) Then Exit Sub
                pnlSimilarPrd.Width = pnlSimilarPrd.Tag

                pnlSimilarPrd.Top = Val(pnlSimilarPrd.AccessibleDescription)
                pnlSimilarPrd.Height = Val(pnlSimilarPrd.AccessibleName)

                pnlSimilarPrd.Left = Val(pnlSimilarPrd.AccessibleDefaultActionDescription)
                dgSimilarPrd.Height = pnlSimilarPrd.Height - 25
                dgSimilarPrd.Width = pnlSimilarPrd.Width - 5

                pnlSimilarPrd.BackColor = Color.White
                pnlSimilarPrd.BringToFront()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reports the expanded state from the panel's BackColor alone. ToArgb compares only the colour
    ''' value, so a named Aqua and an equal ARGB value both count. An unknown panel number gives
    ''' False.
    ''' </summary>
    Private Function dmIsLiftingPanelExpanded(ByVal currentPanel As Integer) As Boolean
        On Error Resume Next
        If currentPanel = 1 Then
            Return (pnlTopInv.BackColor.ToArgb = Color.Aqua.ToArgb)
        ElseIf currentPanel = 2 Then
            Return (pnlMostFreqPrd.BackColor.ToArgb = Color.Aqua.ToArgb)
        ElseIf currentPanel = 3 Then
            Return (pnlSimilarPrd.BackColor.ToArgb = Color.Aqua.ToArgb)
        End If
        Return False

    End Function

    ''' <summary>
    ''' Collapses the panel if it is expanded. Otherwise it first records the active control so
    ''' focus can return there later, then makes the panel visible, expands it and focuses its grid.
    ''' </summary>
    Private Sub dmToggleLiftingPanel(ByVal currentPanel As Integer)
        On Error Resume Next
        If dmIsLiftingPanelExpanded(currentPanel) Then
            dmCollapseLiftingPanel(currentPanel)
        Else
            actControlLT = New Control
            actControlLT = Me.ActiveControl
            If currentPanel = 1 Then
                ' Panels 1, 2 and 3 set ShowCustomerInfo slots 0, 1 and 2 to 1; the close labels
                ' and Escape on panel 1 reset them to 0. Only panels 1 and 3 start tmrLifting.
                pms.ShowCustomerInfo(0) = 1
                pnlTopInv.Visible = True
                tmrLifting.Start()
                dmAdjustLiftingGrid(1, 1)
                dgTopInv.Focus()

            ElseIf currentPanel = 2 Then
                pms.ShowCustomerInfo(1) = 1
                pnlMostFreqPrd.Visible = True
                dmAdjustLiftingGrid(2, 1)
                dgMFP.Focus()
            ElseIf currentPanel = 3 Then
                pms.ShowCustomerInfo(2) = 1
                pnlSimilarPrd.Visible = True
                tmrLifting.Start()
                dmAdjustLiftingGrid(3, 1)
                dgSimilarPrd.Focus()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Restores the geometry and clears the grid selection but leaves the panel visible, then hands
    ''' focus back.
    ''' </summary>
    Private Sub dmCollapseLiftingPanel(ByVal currentPanel As Integer)
        On Error Resume Next
        dmAdjustLiftingGrid(currentPanel, 2)
        If currentPanel = 1 Then
            dgTopInv.CurrentCell = Nothing
        ElseIf currentPanel = 2 Then
            dgMFP.CurrentCell = Nothing
        ElseIf currentPanel = 3 Then
            dgSimilarPrd.CurrentCell = Nothing
        End If
        dmReturnFocusAfterLiftingPanel()
    End Sub

    ''' <summary>
    ''' Returns True when Escape was consumed by a lifting grid and False when the caller should
    ''' handle the key itself. Only panel 1 is also hidden and has its ShowCustomerInfo flag
    ''' cleared; panels 2 and 3 are only shrunk.
    ''' </summary>
    Private Function dmHandleLiftingEscape(ByVal currentPanel As Integer) As Boolean

        On Error Resume Next
        If currentPanel = 1 Then
            'Its possible that you had pressed F2 in pnlGroupTopInvoice and not on dgTopInv
            'hence first we should check whether the dgTopInv contains focus
            If Not dgTopInv.ContainsFocus Then Return False
            dmAdjustLiftingGrid(1, 2)
            dgTopInv.CurrentCell = Nothing
            pnlTopInv.Visible = False
            pms.ShowCustomerInfo(0) = 0
        ElseIf currentPanel = 2 Then
            If Not dgMFP.ContainsFocus Then Return False
            dmAdjustLiftingGrid(2, 2)
            dgMFP.CurrentCell = Nothing
        ElseIf currentPanel = 3 Then
            If Not dgSimilarPrd.ContainsFocus Then Return False
            dmAdjustLiftingGrid(3, 2)
            dgSimilarPrd.CurrentCell = Nothing
        Else
            Return False
        End If
        dmReturnFocusAfterLiftingPanel()
        Return True

    End Function

    ''' <summary>
    ''' Refocuses the control saved by dmToggleLiftingPanel when it has a non-blank Name, and clears
    ''' the saved reference only in that case. Otherwise focus falls back to TextPrd.
    ''' </summary>
    Private Sub dmReturnFocusAfterLiftingPanel()
        On Error Resume Next
        If Not actControlLT Is Nothing Then
            If actControlLT.Name.Trim <> "" Then
                actControlLT.Focus()
                actControlLT = Nothing
                Exit Sub
            End If
        End If
        TextPrd.Focus()
    End Sub


    Private Sub _FLX1_0_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _FLX1_0.GotFocus
        On Error Resume Next
        ' Entering the source grid expands panel 1; the matching Leave handler restores it.
        dmAdjustLiftingGrid(1, 1)
    End Sub

    Private Sub _FLX1_0_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles _FLX1_0.Leave
        On Error Resume Next
        dmAdjustLiftingGrid(1, 2) ' executes because not return focus
    End Sub

    Private Sub FLX2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FLX2.GotFocus
        On Error Resume Next
        dmAdjustLiftingGrid(2, 1)
    End Sub

    Private Sub FLX2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FLX2.Leave
        On Error Resume Next
        dmAdjustLiftingGrid(2, 2) ' executes because not return focus
    End Sub

    Private Sub FLX3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles FLX3.GotFocus
        On Error Resume Next
        dmAdjustLiftingGrid(3, 1)
    End Sub
    Private Sub FLX3_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FLX3.Leave
        On Error Resume Next
        dmAdjustLiftingGrid(3, 2)
    End Sub
    ''' <summary>
    ''' Hides the panel without restoring its geometry or colour, so it reopens in whatever state it
    ''' was left in.
    ''' </summary>
    Private Sub Label35_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label35.Click
        On Error Resume Next
        pnlTopInv.Visible = False
        pms.ShowCustomerInfo(0) = 0
    End Sub
    Private Sub Label37_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label37.Click
        On Error Resume Next
        pnlMostFreqPrd.Visible = False
        pms.ShowCustomerInfo(1) = 0
    End Sub

    ''' <summary>
    ''' Pins the two 16×16 icons to the top row of the panel, with the first icon 60 pixels in from
    ''' the client's right edge and never left of 24. For example, a client width of 549 places them
    ''' at x 489 and 507. The BringToFront calls run in order, so Label48 ends up on top of the
    ''' icons and Label37.
    ''' </summary>
    Private Sub asPositionMfpCommunityIcons()
        On Error Resume Next
        If pnlMostFreqPrd Is Nothing OrElse lblMfpWhatsapp Is Nothing OrElse lblMfpCommunityUpload Is Nothing Then Exit Sub

        Dim iconsRight As Integer = pnlMostFreqPrd.ClientSize.Width - 60
        If iconsRight < 24 Then iconsRight = 24

        lblMfpWhatsapp.SetBounds(iconsRight, 0, 16, 16)
        lblMfpCommunityUpload.SetBounds(iconsRight + 18, 0, 16, 16)
        lblMfpWhatsapp.BringToFront()
        lblMfpCommunityUpload.BringToFront()
        Label37.BringToFront()
        Label48.BringToFront()
    End Sub

    ''' <summary>
    ''' Repositions the icons each time the panel's size changes, including the size changes made by
    ''' dmAdjustLiftingGrid.
    ''' </summary>
    Private Sub pnlMostFreqPrd_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMostFreqPrd.Resize
        asPositionMfpCommunityIcons()
    End Sub

    Private Sub pnlMostFreqPrd_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMostFreqPrd.VisibleChanged
        asPositionMfpCommunityIcons()
    End Sub

    Private Sub lblMfpCommunityUpload_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMfpCommunityUpload.Click
        ' The upload runs only with a selected party. On failure asUploadMfpCommunityRequest has
        ' already shown its own error and returned an empty string, so no second message is shown
        ' here.
        If Not asEnsureMfpPartySelected() Then Exit Sub

        Dim communityUrl As String = asUploadMfpCommunityRequest()
        If String.IsNullOrWhiteSpace(communityUrl) Then Exit Sub
        MsgBox("Community upload done", MsgBoxStyle.Information, "PMS Community")
    End Sub

    Private Sub lblMfpWhatsapp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMfpWhatsapp.Click
        If Not asEnsureMfpPartySelected() Then Exit Sub

        Dim mobileNo As String = asCleanMobile(asGetMfpCustomerMobile())
        ' The mobile number is checked before uploading, so no community request is posted for a
        ' customer who cannot be messaged.
        If String.IsNullOrWhiteSpace(mobileNo) Then
            MsgBox("Customer mobile number not found.", MsgBoxStyle.Information, "PMS Community")
            If txtMobileNo IsNot Nothing Then txtMobileNo.Focus()
            Exit Sub
        End If

        Dim communityUrl As String = asUploadMfpCommunityRequest()
        If String.IsNullOrWhiteSpace(communityUrl) Then Exit Sub

        ' The returned share URL is placed in the message; without it the message would carry only
        ' the base address.
        Dim whatsappMessage As String = asBuildMfpWhatsappMessage(communityUrl)
        If asOpenWhatsappAppOrDownload(mobileNo, whatsappMessage) Then
            MsgBox("WhatsApp send done", MsgBoxStyle.Information, "PMS Community")
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the shell accepted the whatsapp: link, not when a message was
    ''' actually sent. Before launching, the target number, message text and both links are put on
    ''' the clipboard, so they can be pasted by hand if no app handles the scheme. A clipboard
    ''' failure is ignored.
    ''' </summary>
    Private Function asOpenWhatsappAppOrDownload(ByVal mobileNo As String, ByVal msg As String) As Boolean
        Dim cleanMobile As String = asCleanMobile(mobileNo)
        If cleanMobile = "" Then Return False

        Dim textMsg As String = If(msg, "")
        ' The message is percent-escaped with EscapeDataString, so line breaks and the link
        ' character survive inside the query string.
        Dim appUrl As String = "whatsapp://send?phone=" & cleanMobile & "&text=" & Uri.EscapeDataString(textMsg)
        Dim webUrl As String = "https://web.whatsapp.com/send?phone=" & cleanMobile & "&text=" & Uri.EscapeDataString(textMsg)
        Dim copyPayload As String = "Target: " & cleanMobile & vbCrLf & "Message:" & vbCrLf & textMsg & vbCrLf & vbCrLf & "App link:" & vbCrLf & appUrl & vbCrLf & vbCrLf & "Web link:" & vbCrLf & webUrl

        Try
            Clipboard.SetText(copyPayload)
        Catch
        End Try

        Try
            ' With a URI argument, Process.Start asks the shell for the registered handler. When
            ' none exists it throws, and the catch reports this and returns False.
            System.Diagnostics.Process.Start(appUrl)
            Return True
        Catch ex As Exception
            MsgBox("WhatsApp app is not installed. Copying payload to clipboard for manual send. Use the message text or web link below." & vbCrLf & vbCrLf & "Web link:" & vbCrLf & webUrl, MsgBoxStyle.Information, "PMS Community")
            Return False
        End Try
    End Function

    Private Function asBuildMfpWhatsappMessage(ByVal communityUrl As String) As String
        Return asBuildMfpCommunityMessage(communityUrl)
    End Function


    ''' <summary>
    ''' A party counts as selected only when its name text is non-empty and the account number kept
    ''' in TextParty.AccessibleDescription gives Val above zero. For example, "", "0" or "abc" all
    ''' fail.
    ''' </summary>
    Private Function asEnsureMfpPartySelected() As Boolean
        Dim partyName As String = asGetMfpControlText(TextParty)
        Dim partyAccNo As String = ""
        If TextParty IsNot Nothing Then partyAccNo = Convert.ToString(TextParty.AccessibleDescription)

        If partyName = "" OrElse Val(partyAccNo) <= 0 Then
            MsgBox("Select party", MsgBoxStyle.Information, "PMS Community")
            If TextParty IsNot Nothing Then TextParty.Focus()
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Wraps the build and post so that any exception, including a response with no usable link,
    ''' becomes a message box and an empty return value.
    ''' </summary>
    Private Function asUploadMfpCommunityRequest() As String
        Try
            Dim payload As String = asBuildMfpCommunityJson()
            Return asUploadMfpCommunityRequestTo(payload)
        Catch ex As Exception
            MsgBox("Community upload failed." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "PMS Community")
            Return ""
        End Try
    End Function

    Private Function asUploadMfpCommunityRequestTo(ByVal payload As String) As String
        ' Parsing the base address first makes a malformed setting throw before any network call,
        ' and supplies the host that the custom client is given.
        Dim communityUri As New Uri(MfpCommunityProductionBaseUrl)
        ' The TLS 1.2 flag is ORed into a process-wide setting, so it applies to every later
        ' connection in the process as well.
        Net.ServicePointManager.SecurityProtocol = Net.ServicePointManager.SecurityProtocol Or Net.SecurityProtocolType.Tls12

        Using client As New MfpCommunityWebClient(MfpCommunityRequestTimeoutMs, communityUri.Host)
            ' A Nothing proxy makes the client connect directly instead of through the system
            ' proxy.
            client.Proxy = Nothing
            client.Headers(Net.HttpRequestHeader.ContentType) = "application/json"
            Dim requestBody As String = If(payload, "").Trim
            ' A blank payload is sent as an empty JSON object rather than an empty body.
            If requestBody = "" Then requestBody = "{}"
            Dim responseText As String = client.UploadString(MfpCommunityProductionBaseUrl & "/api/requests", "POST", requestBody)
            Dim responseUrl As String = asReadJsonString(responseText, "url")
            Dim token As String = asReadJsonString(responseText, "token")
            Return asBuildMfpCommunityShareUrl(responseUrl, token)
        End Using
    End Function

    ''' <summary>
    ''' Builds the absolute share link that goes into messages. A non-empty token wins over the url
    ''' field and becomes /lift/ followed by the escaped token; for example, token "ab c" gives
    ''' /lift/ab%20c. An absolute http(s) or protocol-relative url is cut down to its path, query
    ''' and fragment. Because the result always starts with "/", resolving it against the base keeps
    ''' only the base's scheme and host, so any path in the base address is replaced.
    ''' </summary>
    Private Function asBuildMfpCommunityShareUrl(ByVal responseUrl As String, ByVal token As String) As String
        Dim shareUrl As String = If(responseUrl, "").Trim
        Dim cleanToken As String = If(token, "").Trim

        If cleanToken <> "" Then
            shareUrl = "/lift/" & Uri.EscapeDataString(cleanToken)
        End If

        ' An exception is thrown when neither field gave a value; asUploadMfpCommunityRequest
        ' catches it and shows its message.
        If shareUrl = "" Then Throw New Exception("Community URL not found in response.")

        Dim parsedUri As Uri = Nothing
        If Uri.TryCreate(shareUrl, UriKind.Absolute, parsedUri) AndAlso (parsedUri.Scheme = Uri.UriSchemeHttp OrElse parsedUri.Scheme = Uri.UriSchemeHttps) Then
            shareUrl = parsedUri.PathAndQuery & parsedUri.Fragment
        ElseIf shareUrl.StartsWith("//") AndAlso Uri.TryCreate("http:" & shareUrl, UriKind.Absolute, parsedUri) Then
            shareUrl = parsedUri.PathAndQuery & parsedUri.Fragment
        End If

        If Not shareUrl.StartsWith("/") Then shareUrl = "/" & shareUrl
        Return New Uri(New Uri(MfpCommunityProductionBaseUrl & "/"), shareUrl).AbsoluteUri
    End Function

    ''' <summary>
    ''' Hand-builds the request JSON. Every string value goes through asJsonString, while the
    ''' products array is inserted as already-built JSON. Company fields are looked up from lists of
    ''' candidate field names. The customer and supplier values are written both at top level and
    ''' again in nested objects.
    ''' </summary>
    Private Function asBuildMfpCommunityJson() As String
        Dim senderMobile As String = asCleanMobile(asGetCompanyField(New String() {"mobile", "mobileno", "phone1", "phone", "phone2", "telno", "tel", "contactno"}))
        Dim senderCompany As String = asGetCompanyField(New String() {"name", "shortname", "companyname", "cname", "firmname"})
        Dim receiverMobile As String = asCleanMobile(asGetMfpCustomerMobile())
        Dim receiverCompany As String = asGetMfpCustomerName()
        Dim customerAddress As String = asGetMfpCustomerAddress()
        ' The message built here has no share link yet, so it carries the base address followed by
        ' "/".
        Dim message As String = asBuildMfpCommunityMessage()
        Dim productsJson As String = asBuildMfpProductsJson()
        ' Source is "ui" when either the mobile box or Text3 holds text, and "party" otherwise.
        Dim customerSource As String = If(asGetMfpControlText(txtMobileNo) <> "" OrElse asGetMfpControlText(Text3) <> "", "ui", "party")

        Dim sb As New StringBuilder
        sb.Append("{")
        sb.Append("""senderMobile"":").Append(asJsonString(senderMobile)).Append(",")
        sb.Append("""senderCompany"":").Append(asJsonString(senderCompany)).Append(",")
        sb.Append("""receiverMobile"":").Append(asJsonString(receiverMobile)).Append(",")
        sb.Append("""receiverCompany"":").Append(asJsonString(receiverCompany)).Append(",")
        sb.Append("""message"":").Append(asJsonString(message)).Append(",")
        sb.Append("""products"":").Append(productsJson).Append(",")
        sb.Append("""customer"":{")
        sb.Append("""name"":").Append(asJsonString(receiverCompany)).Append(",")
        sb.Append("""mobile"":").Append(asJsonString(receiverMobile)).Append(",")
        sb.Append("""address"":").Append(asJsonString(customerAddress)).Append(",")
        sb.Append("""source"":").Append(asJsonString(customerSource))
        sb.Append("},")
        sb.Append("""supplier"":{")
        sb.Append("""company"":").Append(asJsonString(senderCompany)).Append(",")
        sb.Append("""mobile"":").Append(asJsonString(senderMobile)).Append(",")
        sb.Append("""address"":").Append(asJsonString(asGetCompanyField(New String() {"address", "address1", "add1", "addr1"}))).Append(",")
        sb.Append("""city"":").Append(asJsonString(asGetCompanyField(New String() {"city", "place"}))).Append(",")
        sb.Append("""state"":").Append(asJsonString(asGetCompanyField(New String() {"state", "statename"})))
        sb.Append("}")
        sb.Append("}")
        Return sb.ToString()
    End Function

    Private Function asBuildMfpCommunityMessage() As String
        Return asBuildMfpCommunityMessage("")
    End Function

    ''' <summary>
    ''' Builds a plain-text message with CRLF line breaks; the empty entries become blank lines. A
    ''' blank URL falls back to the base address plus "/".
    ''' </summary>
    Private Function asBuildMfpCommunityMessage(ByVal communityUrl As String) As String
        Dim shareUrl As String = If(communityUrl, "").Trim
        If shareUrl = "" Then shareUrl = MfpCommunityProductionBaseUrl & "/"

        Dim lines As New List(Of String)
        lines.Add("Dear Sir,")
        lines.Add("")
        lines.Add("Thank you for your continued trust in us.")
        lines.Add("")
        lines.Add("Based on your previous purchase history, we noticed that a few products you regularly purchase are not included in your current order. To help ensure you don't accidentally miss any important items, we have prepared a personalized recommended product list for you.")
        lines.Add("")
        lines.Add("Please review your recommended products here:")
        lines.Add("")
        ' ConvertFromUtf32 is needed because this code point lies above the 16-bit range, so it
        ' becomes a two-char surrogate pair in the string.
        lines.Add(Char.ConvertFromUtf32(&H1F517) & " " & shareUrl)
        lines.Add("")
        lines.Add("If you would like to add any of these products or have any questions, please let us know. We will be happy to assist you.")
        lines.Add("")
        lines.Add("Thank you for your continued support and valued association with us.")
        lines.Add("")
        lines.Add("Regards,")
        lines.Add("SAMPLE TRADERS")
        Return String.Join(vbCrLf, lines.ToArray)
    End Function

    ''' <summary>
    ''' Serialises each visible, non-new grid row that has a product name into a JSON array, so a
    ''' missing grid or no qualifying rows gives "[]". The addedAny flag puts a comma only between
    ''' objects; for example, two qualifying rows give [{...},{...}].
    ''' </summary>
    Private Function asBuildMfpProductsJson() As String
        Dim sb As New StringBuilder
        Dim addedAny As Boolean

        sb.Append("[")
        If dgMFP Is Nothing Then
            sb.Append("]")
            Return sb.ToString()
        End If

        For Each row As DataGridViewRow In dgMFP.Rows
            If row Is Nothing Then Continue For
            If row.IsNewRow Then Continue For
            If Not row.Visible Then Continue For

            Dim productName As String = asGetMfpProductName(row)
            If productName = "" Then Continue For

            Dim prdCode As Integer = asGetMfpProductCode(row)
            Dim unit As String = ""
            Dim mrp As String = ""
            Dim price As String = ""
            Dim saleRate As String = ""
            ' Unit, MRP, price and sale rate start empty and are written out with whatever values
            ' they hold after asGetMfpProductFactValues runs for this product code.
            asGetMfpProductFactValues(prdCode, unit, mrp, price, saleRate)
            Dim quantity As String = ""
            ' Quantity comes from the third cell, at index 2, and stays empty when the row has two
            ' cells or fewer.
            If row.Cells IsNot Nothing AndAlso row.Cells.Count > 2 Then
                quantity = Convert.ToString(row.Cells(2).Value).Trim
            End If

            If addedAny Then sb.Append(",")
            sb.Append("{")
            sb.Append("""name"":").Append(asJsonString(productName)).Append(",")
            ' The description is read from the single Textprddetail box, so every product in the
            ' array gets the same text.
            sb.Append("""description"":").Append(asJsonString(asGetMfpControlText(Textprddetail))).Append(",")
            sb.Append("""quantity"":").Append(asJsonString(quantity)).Append(",")
            sb.Append("""unit"":").Append(asJsonString(unit)).Append(",")
            sb.Append("""mrp"":").Append(asJsonString(mrp)).Append(",")
            sb.Append("""price"":").Append(asJsonString(price)).Append(",")
            sb.Append("""saleRate"":").Append(asJsonString(saleRate)).Append(",")
            sb.Append("""customData"":{")
            sb.Append("""currentOfferAndScheme"":").Append(asJsonString(asGetMfpCurrentOfferAndScheme(prdCode)))
            sb.Append("}")
            sb.Append("}")
            addedAny = True
        Next

        sb.Append("]")
        Return sb.ToString()
    End Function

End Class
