' Handles keyboard navigation, field validation and saved settings for a distribution-details
' dialog, and runs a PIN-distance lookup that fills the distance box. Enter in most boxes is
' passed to KeyF, and Escape moves focus to MSHFlexGrid1 when Frame3 is visible or to the Accept
' button otherwise. Captions and the hide flag are written to the parameter2 table by deleting the
' old row and inserting a new one. The lookup is split between a click, which validates both PIN
' codes, records the request in the pinDistance fields and starts a 700 ms timer, and the timer's
' Tick, which polls GstBrowserInterop until a matching result arrives or 30 minutes pass.
' StopPinDistanceBrowserResultTimer is the single place that ends polling and restores the button.
Imports System.Data.OleDb
Partial Class pmsFrmDistributionObj
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Declared WithEvents so the Handles clauses below can attach to these controls; txtVehicleNO,
    ''' txtDistance, txtTransMode and txtStatePincode are read and written by the handlers and the
    ''' distance lookup.
    ''' </summary>
    Public WithEvents cbHide As System.Windows.Forms.CheckBox
    Public WithEvents TextBox1 As System.Windows.Forms.TextBox
    Public WithEvents txtVehicleNO As System.Windows.Forms.TextBox
    Public WithEvents txtDistance As System.Windows.Forms.TextBox
    Public WithEvents txtTransMode As System.Windows.Forms.TextBox
    Public WithEvents txtStatePincode As System.Windows.Forms.TextBox

    Private Sub txtDstring2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDstring2.KeyPress
        On Error Resume Next
        ' In PURCHALLAN with pmsIxvalinEnt set, Enter jumps to grid row 1, column 6, or to
        ' Accept. The Exit Sub skips both KeyF and the special-character filter.
        If lblCallerForm.Text = "PURCHALLAN" Then
            If pmsIxvalinEnt = True Then
                ' Only Enter acts in this branch; any other key in this caller mode also returns
                ' early, so it is neither filtered nor passed to KeyF.
                If Asc(e.KeyChar) = Keys.Return Then
                    If Frame3.Visible = True Then
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 6
                        MSHFlexGrid1.Focus()
                    Else
                        btnAccept.Focus()
                    End If
                End If
                Exit Sub
            End If
        End If
        If Asc(e.KeyChar) = Keys.Return Then
            KeyF(e)
        End If
        ' Every key that reaches this point, Enter included after KeyF, is replaced by the code
        ' KeyValidateSpecialChar returns for it.
        e.KeyChar = ChrW(KeyValidateSpecialChar(Asc(e.KeyChar)))
    End Sub

    Private Sub txtPlaceOfSupply_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPlaceOfSupply.TextChanged
        ' Only the place-of-supply text is mirrored here, and only while Check1 is ticked;
        ' unticking leaves the delivery box with its last copied value.
        If Check1.Checked = True Then
            txtPlaceOfDeliveryDiff.Text = txtPlaceOfSupply.Text.Trim
        End If
    End Sub

    Private Sub txtDstring2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDstring2.KeyDown
        ' Mirrors the KeyPress branch but for Escape: in PURCHALLAN mode the grid cell is placed
        ' at row 1, column 6 before focusing. Outside that mode Escape focuses the grid without
        ' choosing a cell.
        If lblCallerForm.Text = "PURCHALLAN" Then
            If pmsIxvalinEnt = True Then
                If e.KeyCode = Keys.Escape Then
                    If Frame3.Visible = True Then
                        MSHFlexGrid1.Row = 1
                        MSHFlexGrid1.Col = 6
                        MSHFlexGrid1.Focus()
                    Else
                        btnAccept.Focus()
                    End If
                End If
                Exit Sub
            End If
        End If
        If e.KeyCode = Keys.Escape Then
            If Frame3.Visible = True Then
                MSHFlexGrid1.Focus()
            Else
                btnAccept.Focus()
            End If
        End If
    End Sub

    Private Sub btnAccept_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Enter
        On Error Resume Next
        ' Red while the button has focus and lime after it loses it, so the user can see when
        ' Enter or Space will accept.
        btnAccept.BackColor = Color.Red
    End Sub

    Private Sub btnAccept_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Leave
        On Error Resume Next
        btnAccept.BackColor = Color.Lime
    End Sub
    ' Close: the dialog is hidden, keeping what was entered for the caller to read after ShowDialog.
    Private Sub btnAccept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccept.Click
        On Error Resume Next
        Me.Hide()
    End Sub
    Private Sub btnAccept_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnAccept.KeyDown
        On Error Resume Next
        ' Keys on the Accept button are handed to Keyb, the same routine txtDistance and
        ' txtTransMode use for KeyDown.
        Keyb(e)
    End Sub

    ' "!" opens the field captions (the txtLabel array, now registered in the designer) for editing; "<" stores them
    ' joined by |PMS| under the caller's _DISTCTRLOBJECT key, which Shown reads back, and locks them again (as the
    ' purchase plan's caption button does).
    Private Sub Command5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        ' The button caption doubles as the mode flag: "!" means the captions are locked and this
        ' click unlocks them, while "<" means this click saves and locks. All 16 boxes are
        ' switched on every click.
        Dim Editing As Boolean = (Command5.Text = "!")
        Dim Captions As New List(Of String)
        For i As Integer = 0 To 15
            txtLabel(i).ReadOnly = Not Editing
            txtLabel(i).TabStop = Editing
            ' Empty captions are still added, so each caption keeps its position; 16 entries
            ' always give 15 separators when joined.
            Captions.Add(txtLabel(i).Text.Trim)
        Next
        If Editing Then
            txtLabel(0).Focus()
            Command5.Text = "<"
        Else
            ' For example, when lblCallerForm shows PURCHALLAN the row key is
            ' PURCHALLAN_DISTCTRLOBJECT, so each calling form keeps its own caption set.
            Dim Key As String = lblCallerForm.Text & "_DISTCTRLOBJECT"
            Dim Joined As String = String.Join("|PMS|", Captions)
            Dim Cmd As New ADODB.Command
            Cmd.ActiveConnection = pms.G_Con
            ' This first parameter stays appended after the delete, so it fills the first
            ' placeholder of the insert too and only the joined text needs adding.
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 255, Key))
            Cmd.CommandText = "Delete From parameter2 Where fieldname1 = ?"
            ' The old row is removed first so the key has a single row; because errors are
            ' skipped, the insert still runs if the delete fails.
            Cmd.Execute()
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adLongVarWChar, ADODB.ParameterDirectionEnum.adParamInput, 4000, Joined))
            Cmd.CommandText = "Insert Into parameter2 (fieldname1, FIELDVALUE3) Values (?, ?)"
            Cmd.Execute()
            ' The cached copy of the row is updated with the same key, column and text just
            ' written to the table.
            pmsSynchronizeParameter2CacheValue(Key, "FIELDVALUE3", Joined)
            Command5.Text = "!"
        End If
    End Sub
    ' Ticking "Place of supply and address of delivery is same" copies the supply side to the delivery side,
    ' which the supply boxes' TextChanged then keep in step while it stays ticked.
    Private Sub Check1_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check1.CheckStateChanged
        On Error Resume Next
        If Check1.Checked = True Then
            txtPlaceOfDeliveryDiff.Text = txtPlaceOfSupply.Text.Trim
            txtDeliveryAddress.Text = txtAddressOfSupply.Text.Trim
            txtDeliveryState.Text = txtSupplyState.Text.Trim
            txtDeliveryStateCode.Text = txtSupplyStateCode.Text.Trim
        End If
    End Sub
    Private Sub Check1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyDown
        On Error Resume Next
        ' Escape skips the remaining fields and goes straight to the Accept button.
        If e.KeyCode = Keys.Escape Then btnAccept.Focus()
    End Sub
    Private Sub Check1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Check1.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = Keys.Return Then KeyF(e)
    End Sub

    Private Sub txtRMTime_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRMTime.KeyDown
        ' Escape goes to the grid when Frame3 is visible and to Accept otherwise; only in
        ' PURCHALLAN mode with pmsIxvalinEnt set is the grid cell first set to row 1, column 6.
        If e.KeyCode = Keys.Escape Then
            If Frame3.Visible = True Then
                If lblCallerForm.Text = "PURCHALLAN" Then
                    If pmsIxvalinEnt = True Then
                        If e.KeyCode = Keys.Escape Then
                            If Frame3.Visible = True Then
                                MSHFlexGrid1.Row = 1
                                MSHFlexGrid1.Col = 6
                                MSHFlexGrid1.Focus()
                            Else
                                btnAccept.Focus()
                            End If
                        End If
                        Exit Sub
                    End If
                End If
                MSHFlexGrid1.Focus()
            Else
                btnAccept.Focus()
            End If
        End If
    End Sub

    Private Sub cbHide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbHide.Click
        On Error Resume Next
        Dim Str2 As String = ""
        Dim mycode2 As New OleDbConnection
        Dim mytable2 As New DataTable
        Dim mycommand2 As New OleDbCommand
        mycode2.ConnectionString = ADOStrcnn
        mycode2.Open()
        ' The HIDEDOCINFO row is always deleted first, and ucase makes the match ignore case; a
        ' row with value 1 is written back only when the box is ticked, so unticked means the row
        ' is absent.
        Str2 = "delete from parameter2 where ucase(fieldname1)='HIDEDOCINFO'"
        mycommand2 = New OleDbCommand(Str2, mycode2)
        mycommand2.ExecuteNonQuery()
        mycommand2.Dispose()
        If cbHide.Checked = True Then
            Str2 = "insert into parameter2 (fieldname1,fieldvalue1)values('HIDEDOCINFO',1)"
            mycommand2 = New OleDbCommand(Str2, mycode2)
            mycommand2.ExecuteNonQuery()
        End If
    End Sub

    Private Sub txtVehicleNO_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtVehicleNO.Enter
        On Error Resume Next
        ' Selecting all lets the next keystroke replace the whole vehicle number; the lime
        ' background marks the active box until Leave resets it to white.
        txtVehicleNO.SelectAll()
        txtVehicleNO.BackColor = Color.Lime
    End Sub
    Private Sub txtVehicleNO_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtVehicleNO.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Escape Then
            If Frame3.Visible = True Then
                MSHFlexGrid1.Focus()
            Else
                btnAccept.Focus()
            End If
        End If
    End Sub

    Private Sub txtVehicleNO_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtVehicleNO.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = Keys.Return Then
            KeyF(e)
        End If
    End Sub

    Private Sub txtVehicleNO_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtVehicleNO.Leave
        On Error Resume Next
        txtVehicleNO.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Enter with a value that is not exactly Road, Rail, Air or Ship opens the choice list,
    ''' passing txtDistance as the next box; a blank or valid value goes on to KeyF.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim optsel As String = ""
        If Asc(e.KeyChar) = Keys.Return Then
            If txtTransMode.Text.Trim <> "" And txtTransMode.Text.Trim <> "Road" And txtTransMode.Text.Trim <> "Rail" And txtTransMode.Text.Trim <> "Air" And txtTransMode.Text.Trim <> "Ship" Then
                optsel = "Road,Rail,Air,Ship"
                Sk_SelectionwindowTx(txtTransMode, optsel, "MODE OF TRANSPORT", txtDistance)
            Else
                KeyF(e)
            End If
        End If
    End Sub

    Private Sub txtTransMode_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTransMode.Validating

        On Error Resume Next
        ' Blank is allowed, but the four modes are compared untrimmed and case-sensitively, so "
        ' Road" or "road" fails. Cancelling the event keeps focus in the box until a valid mode is
        ' entered.
        If txtTransMode.Text.Trim = "" Or txtTransMode.Text = "Road" Or txtTransMode.Text = "Rail" Or txtTransMode.Text = "Air" Or txtTransMode.Text = "Ship" Then
        Else
            MsgBox("Invalid Mode Of Transport")
            e.Cancel = True
            Exit Sub
        End If

    End Sub

    Private Sub txtTransMode_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTransMode.DoubleClick
        On Error Resume Next
        Dim Sk_Selstring As String = ""
        Sk_Selstring = "Road,Rail,Air,Ship"
        ' The same four options as the Enter path, with txtDistance handed over as the box that
        ' follows the choice.
        Sk_SelectionwindowTx(txtTransMode, Sk_Selstring, "MODE OF TRANSPORT", txtDistance)
    End Sub

    Private Sub txtDistance_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDistance.KeyPress
        On Error Resume Next
        If Asc(e.KeyChar) = Keys.Return Then
            KeyF(e)
        End If
    End Sub

    Private Sub txtDistance_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDistance.KeyDown
        On Error Resume Next
        Keyb(e)

    End Sub

    Private Sub txtTransMode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTransMode.KeyDown
        On Error Resume Next
        Keyb(e)
    End Sub

    Private Sub txtTransMode_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTransMode.Enter
        On Error Resume Next
        txtTransMode.SelectAll()
    End Sub
    Private Sub txtDistance_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDistance.Enter
        On Error Resume Next
        ' Highlights the whole distance value so it can be typed over; Leave restores the white
        ' background.
        txtDistance.SelectAll()
        txtDistance.BackColor = Color.Lime
    End Sub
    Private Sub txtDistance_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDistance.Leave
        On Error Resume Next
        txtDistance.BackColor = Color.White
    End Sub

    Private Sub InitializePinDistanceBrowserButton()
        ' A button created earlier is kept and only shown or hidden according to the current
        ' marker, so repeated calls never add a second one.
        If Me.pinDistanceBrowserButton IsNot Nothing Then
            Me.pinDistanceBrowserButton.Visible = GstBrowserInterop.IsEnabledByHumanMarker
            Return
        End If
        If Not GstBrowserInterop.IsEnabledByHumanMarker Then
            Return
        End If
        ' Placed 2 pixels right of txtDistance at the same top and height, 23 pixels wide.
        ' CausesValidation is off so clicking it does not trigger Validating on the box being
        ' left, and TabStop is off so Tab never lands on it.
        Me.pinDistanceBrowserButton = New System.Windows.Forms.Button() With {.Name = "btnPinDistanceBrowserLookup", .Location = New System.Drawing.Point(Me.txtDistance.Right + 2, Me.txtDistance.Top), .Size = New System.Drawing.Size(23, Me.txtDistance.Height), .BackColor = System.Drawing.Color.FromArgb(CType(CType(90, Byte), Integer), CType(CType(175, Byte), Integer), CType(CType(245, Byte), Integer)), .FlatStyle = System.Windows.Forms.FlatStyle.Popup, .CausesValidation = False, .TabStop = False, .Cursor = System.Windows.Forms.Cursors.Hand, .Visible = True}
        Me.ToolTip1.SetToolTip(Me.pinDistanceBrowserButton, "Check saved PIN distance first; if needed open the official e-Way Bill page. CAPTCHA is entered by a human.")
        AddHandler Me.pinDistanceBrowserButton.Click, AddressOf Me.PinDistanceBrowserButton_Click
        AddHandler Me.pinDistanceBrowserButton.Paint, AddressOf Me.PinDistanceBrowserButton_Paint
        ' The button is added to Frame2 and brought to the front so it is not hidden behind other
        ' controls in that frame.
        Me.Frame2.Controls.Add(Me.pinDistanceBrowserButton)
        Me.pinDistanceBrowserButton.BringToFront
    End Sub

    Private Sub PinDistanceBrowserButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ' Draw a globe badge (circle with two arcs and a horizontal equator line).
        e.Graphics.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
        ' For a 23 by 20 button the badge is at (4, 3), 14 wide and 13 high; the arcs use an inner
        ' box 6 wide, and the equator sits at y = 3 + 13 \ 2 = 9.
        Dim badgeRect As System.Drawing.Rectangle = New System.Drawing.Rectangle(4, 3, Me.pinDistanceBrowserButton.Width - 9, Me.pinDistanceBrowserButton.Height - 7)
        Using badgePen As System.Drawing.Pen = New System.Drawing.Pen(System.Drawing.Color.White, 1.5!)
            e.Graphics.DrawEllipse(badgePen, badgeRect)
            ' The left half (90 to 270 degrees) and the right half (270 to 90) of the narrower
            ' ellipse together form the meridian inside the outer circle.
            e.Graphics.DrawArc(badgePen, CType(badgeRect.X + 4, Integer), badgeRect.Y, CType(badgeRect.Width - 8, Integer), badgeRect.Height, 90, 180)
            e.Graphics.DrawArc(badgePen, CType(badgeRect.X + 4, Integer), badgeRect.Y, CType(badgeRect.Width - 8, Integer), badgeRect.Height, 270, 180)
            e.Graphics.DrawLine(badgePen, badgeRect.Left + 1, badgeRect.Top + badgeRect.Height \ 2, badgeRect.Right - 1, badgeRect.Top + badgeRect.Height \ 2)
        End Using
    End Sub

    Private Sub PinDistanceBrowserButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' The marker is checked again at click time, and the button hides itself if it no longer
        ' allows the lookup.
        If (Not GstBrowserInterop.IsEnabledByHumanMarker) Then
            Me.pinDistanceBrowserButton.Visible = False
            Return
        End If
        Dim companyPincode As String = Me.GetCompanyPincode
        ' The delivery box is used first and the Pincode member is the fallback; a valid fallback
        ' is copied into the empty box so the user sees which code was sent.
        Dim destinationPincode As String = Me.txtStatePincode.Text.Trim
        If (destinationPincode = String.Empty) Then
            destinationPincode = Me.Pincode.Trim
        End If
        If (Me.txtStatePincode.Text.Trim = String.Empty AndAlso IsValidIndianPincode(destinationPincode)) Then
            Me.txtStatePincode.Text = destinationPincode
        End If
        ' The company code is checked before the destination, so only the first problem is
        ' reported per click.
        If (Not IsValidIndianPincode(companyPincode)) Then
            MessageBox.Show("Enter a valid 6-digit PIN code in Company Information before checking distance.", "PIN distance", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If
        If (Not IsValidIndianPincode(destinationPincode)) Then
            MessageBox.Show("Enter a valid 6-digit Delivery Pincode before checking distance.", "PIN distance", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Me.txtStatePincode.Focus
            Return
        End If
        ' The "N" format gives 32 hex digits with no dashes; this id and the two codes are stored
        ' so Tick can reject a result from another request.
        Dim requestId As String = Guid.NewGuid.ToString("N")
        Me.pinDistanceRequestId = requestId
        Me.pinDistanceSourcePincode = companyPincode
        Me.pinDistanceDestinationPincode = destinationPincode
        Me.pinDistanceResultPath = GstBrowserInterop.CreateResultPath(requestId)
        ' Tick measures its 30-minute limit from this time.
        Me.pinDistanceRequestStartedAt = DateTime.Now
        Dim lookupError As String = String.Empty
        If (Not GstBrowserInterop.StartPinDistanceLookup(companyPincode, destinationPincode, requestId, Me.pinDistanceResultPath, lookupError)) Then
            ' A start failure with empty error text returns silently, and the button stays
            ' enabled.
            If (lookupError <> String.Empty) Then
                MessageBox.Show(lookupError, "PIN distance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End If
        Me.pinDistanceBrowserButton.Enabled = False
        ' Passing False disposes any earlier timer while leaving the button disabled for the run
        ' that is starting.
        Me.StopPinDistanceBrowserResultTimer(False)
        ' Each tick polls the result path about every 0.7 seconds until a result, a read error or
        ' the time limit ends the run.
        Me.pinDistanceResultTimer = New System.Windows.Forms.Timer() With {.Interval = 700}
        AddHandler Me.pinDistanceResultTimer.Tick, AddressOf Me.PinDistanceResultTimer_Tick
        Me.pinDistanceResultTimer.Start
        Me.ToolTip1.SetToolTip(Me.pinDistanceBrowserButton, "PIN-distance lookup is running. If the official page opens, enter CAPTCHA yourself and click Go.")
    End Sub

    Private Sub PinDistanceResultTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' After 30 minutes polling stops and the button is re-enabled without a message, so the
        ' user can start again.
        If (DateTime.Now.Subtract(Me.pinDistanceRequestStartedAt).TotalMinutes > 30) Then
            Me.StopPinDistanceBrowserResultTimer(True)
            Return
        End If
        Dim result As PinDistanceBrowserResult = Nothing
        Dim readError As String = String.Empty
        ' A failed read with empty error text means no result yet, and polling continues; a failed
        ' read with error text ends the run and shows that text.
        If (Not GstBrowserInterop.TryReadPinDistanceResult(Me.pinDistanceResultPath, result, readError)) Then
            If (readError <> String.Empty) Then
                Me.StopPinDistanceBrowserResultTimer(True)
                MessageBox.Show(readError, "PIN distance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Return
        End If
        ' The timer is stopped as soon as a result is read, so only one result is handled even if
        ' the checks below reject it.
        Me.StopPinDistanceBrowserResultTimer(True)
        ' Any status other than completed, ignoring case, or a result without a distance shows the
        ' result's own message, or a default one when that message is Nothing.
        If ((Not String.Equals(result.Status, "completed", StringComparison.OrdinalIgnoreCase)) OrElse result.Distance Is Nothing) Then
            MessageBox.Show(If((result.Message Is Nothing), "PIN-distance lookup did not complete.", result.Message), "PIN distance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' Every condition must hold: the same request id and workflow id, the same source and
        ' destination codes compared exactly, confidence of at least 0.9 (0.85 is rejected), the
        ' portal-verified flag, and an https source URL on the portal's host.
        If ((Not (String.Equals(result.RequestId, Me.pinDistanceRequestId, StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(result.WorkflowId, "in-ewaybill-pin-distance", StringComparison.OrdinalIgnoreCase) AndAlso String.Equals(result.Distance.SourcePincode, Me.pinDistanceSourcePincode, StringComparison.Ordinal) AndAlso String.Equals(result.Distance.DestinationPincode, Me.pinDistanceDestinationPincode, StringComparison.Ordinal) AndAlso result.Distance.Confidence >= 0.9 AndAlso result.VerifiedByGovernmentPortal)) OrElse (Not IsOfficialEWayBillDistanceUrl(result.VerificationSourceUrl))) Then
            MessageBox.Show("PMS Online Bridge returned a PIN-distance result that does not match this request.", "PIN distance", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return
        End If
        ' Distances from 0 to 4000 km inclusive are written; a value outside that range leaves
        ' txtDistance unchanged and shows no message.
        If (result.Distance.DistanceKm >= 0 AndAlso result.Distance.DistanceKm <= 4000) Then
            Me.txtDistance.Text = result.Distance.DistanceKm.ToString
            ' The tooltip records where the distance came from, the cache or the portal.
            Me.ToolTip1.SetToolTip(Me.txtDistance, If(result.FromCache, "Distance filled from the PMS public cache.", "Distance collected from the official e-Way Bill portal after human CAPTCHA submission."))
        End If
    End Sub

    Private Sub StopPinDistanceBrowserResultTimer(Optional ByVal enableButton As Boolean = True)
        If (Me.pinDistanceResultTimer IsNot Nothing) Then
            Me.pinDistanceResultTimer.Stop
            Me.pinDistanceResultTimer.Dispose
            Me.pinDistanceResultTimer = Nothing
        End If
        ' Passing False only tears down the timer; True also re-enables the button and restores
        ' its idle tooltip.
        If (enableButton AndAlso Me.pinDistanceBrowserButton IsNot Nothing) Then
            Me.pinDistanceBrowserButton.Enabled = True
            Me.ToolTip1.SetToolTip(Me.pinDistanceBrowserButton, "Check saved PIN distance first; if needed open the official e-Way Bill page. CAPTCHA is entered by a human.")
        End If
    End Sub

    Private Function GetCompanyPincode() As String
        On Error Resume Next
        ' Returns an empty string, which fails the PIN check, when Mytable1000 is Nothing, is at
        ' end of file, or has a null pincode; otherwise it uses the trimmed value of the current
        ' row.
        If ((Mytable1000 Is Nothing) OrElse Mytable1000.EOF) Then
            Return String.Empty
        End If
        If IsDBNull(Mytable1000.Fields("pincode").Value) Then
            Return String.Empty
        End If
        Return Mytable1000.Fields("pincode").Value.ToString.Trim
    End Function

    Private Shared Function IsValidIndianPincode(ByVal value As String) As Boolean
        ' Needs exactly six digits with a first digit other than zero: 110001 passes, while
        ' 012345, 11000 and 11000A fail. Nothing also fails.
        Return ((value IsNot Nothing) AndAlso (value.Length = 6) AndAlso (value.Chars(0) <> "0"c) AndAlso value.All(Function(character As Char) Char.IsDigit(character)))
    End Function

    Private Shared Function IsOfficialEWayBillDistanceUrl(ByVal value As String) As Boolean
        Dim uri As System.Uri = Nothing
        ' Relative or malformed URLs, and Nothing, fail TryCreate and are rejected before the
        ' scheme is checked.
        If (Not System.Uri.TryCreate(value, UriKind.Absolute, uri)) Then
            Return False
        End If
        If (Not String.Equals(uri.Scheme, Uri.UriSchemeHttps, StringComparison.OrdinalIgnoreCase)) Then
            Return False
        End If
        ' The host must equal the portal's host or end with a dot followed by it, so subdomains
        ' pass but a host that only ends in the same letters without the dot does not.
        Return (String.Equals(uri.Host, "ewaybillgst.gov.in", StringComparison.OrdinalIgnoreCase) OrElse uri.Host.EndsWith(".ewaybillgst.gov.in", StringComparison.OrdinalIgnoreCase))
    End Function

    Public Sub KeyValidateSK(ByRef Intkeyvalue As KeyPressEventArgs)
        On Error Resume Next

        Dim ValidateStr As String = ""                                                  ' declair variable as string
        ' Allowed keys are the ten digits, the decimal point, backspace (8) and Enter (13); any
        ' other key is replaced, so it does not reach the box.
        ValidateStr = "0123456789." + Chr(8) + Chr(13)                          ' Assign  string in validatestr
        If InStr(ValidateStr, Intkeyvalue.KeyChar) = 0 Then ' Comapre key value to key string
            Intkeyvalue.KeyChar = ""
        End If
    End Sub

    Private Sub txtStatePincode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStatePincode.KeyPress
        On Error Resume Next
        ' The pincode box uses the numeric filter above, so letters never reach the text that the
        ' distance lookup reads.
        KeyValidateSK(e)
    End Sub

    Private Sub Text29_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text29.DoubleClick
        On Error Resume Next
        Dim Sk_Selstring As String = ""
        Sk_Selstring = "Select Distinct TransPortName As B From [TransportMaster] Order By TransPortName"
        ' The user picks from the distinct transport names in TransportMaster, with Text26 passed
        ' as the next box; the chosen text is then passed to SK_Strvalidate with TextBox1 and the
        ' Sno and TransPortName columns.
        Sk_Selectionwindow(Text29, Sk_Selstring, "LIST OF TransPortMaster", G_Con, Text26, 0)
        SK_Strvalidate(Text29, TextBox1, "Sno", "TransPortName", "[TransportMaster]", G_Con, "")
    End Sub

    Private Sub btnDocumtTransPort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDocumtTransPort.Click
        On Error Resume Next
        Dim FRMOBJ As Object = New Sk_FrmTransPortMaster
        ' Opens the transport master form through SK_MasterForm, with Text29 as the box linked to
        ' it.
        SK_MasterForm(Text29, FRMOBJ, 0)
    End Sub

    Private Sub Text30_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Text30.Validating
        On Error Resume Next
        ' An empty box or the empty mask "/  /" is accepted as no date; any other text is first
        ' converted by Sk_MaskDateConversion.
        If Text30.Text.Trim = "" Then Exit Sub
        If Text30.Text.Trim = "/  /" Then Exit Sub
        Text30.Text = Sk_MaskDateConversion(Text30.Text)
        ' The event is cancelled only when the converted text is not a date and the mask is not
        ' blank, so focus stays until a valid date is entered or the box is cleared.
        If Not (IsDate(Text30.Text)) Then
            If Not (IsMaskDateBlank(Text30)) Then
                e.Cancel = True
                Text30.Focus()
            End If
        End If
    End Sub

    Private Sub txtChallanDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtChallanDate.Validating
        On Error Resume Next
        ' Uses the same date rule as Text30: blank or an empty mask passes, and otherwise the
        ' converted text must be a valid date before focus can leave.
        If txtChallanDate.Text.Trim = "" Then Exit Sub
        If txtChallanDate.Text.Trim = "/  /" Then Exit Sub
        txtChallanDate.Text = Sk_MaskDateConversion(txtChallanDate.Text)
        If Not (IsDate(txtChallanDate.Text)) Then
            If Not (IsMaskDateBlank(txtChallanDate)) Then
                e.Cancel = True
                txtChallanDate.Focus()
            End If
        End If
    End Sub

    Private Sub txtOrderDate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtOrderDate.Validating
        ' Same date rule as the two boxes above, but without On Error Resume Next, so an error
        ' during conversion or checking is not skipped here.
        If txtOrderDate.Text.Trim = "" Then Exit Sub
        If txtOrderDate.Text.Trim = "/  /" Then Exit Sub
        txtOrderDate.Text = Sk_MaskDateConversion(txtOrderDate.Text)
        If Not (IsDate(txtOrderDate.Text)) Then
            If Not (IsMaskDateBlank(txtOrderDate)) Then
                e.Cancel = True
                txtOrderDate.Focus()
            End If
        End If
    End Sub
End Class
