' A borderless, topmost popup sits near the bottom-right corner of a screen's working area and
' shows the backup service's status. It opens as a small caption strip. When the mouse enters the
' form or any child control, it grows into a card with an icon and detail text. A 100 ms timer
' shrinks it back once the cursor is outside its bounds. UpdateStatus stores the latest service
' text for the expanded card, MoveToBottomRight must run before any repositioning takes effect,
' and a click anywhere runs the constructor's callback.
Partial Friend NotInheritable Class AutoBackupRunningPopup

    Private Const CompactCaption As String = "Backup Active"
    Private Shared ReadOnly CompactSize As New Size(125, 22)
    Private Shared ReadOnly ExpandedSize As New Size(365, 92)

    Private ReadOnly _openDetails As Action
    Private ReadOnly _compactTitleFont As Font
    Private ReadOnly _expandedTitleFont As Font
    Private ReadOnly _expandedIconFont As Font
    Private ReadOnly _expandedDetailFont As Font
    ''' <summary>
    ''' Holds the title for expanded mode only; UpdateStatus replaces it while compact so the next
    ''' expansion shows the latest text.
    ''' </summary>
    Private _expandedTitleText As String = "Auto Backup Service is running"
    ''' <summary>
    ''' Stays Empty until MoveToBottomRight runs; while Empty, AnchorToBottomRight leaves the
    ''' location unchanged.
    ''' </summary>
    Private _anchorWorkingArea As Rectangle = Rectangle.Empty
    ''' <summary>
    ''' Lets ApplyExpandedLayout skip repeated MouseEnter events and tells UpdateStatus whether to
    ''' write the title immediately.
    ''' </summary>
    Private _isExpanded As Boolean

    Friend Sub New(ByVal openDetails As Action)
        _openDetails = openDetails
        ' The fonts are built once here; the layout methods only swap them onto the title label.
        _compactTitleFont = New Font("Segoe UI", 6.0F, FontStyle.Regular)
        _expandedTitleFont = New Font("Segoe UI Semibold", 10.25F, FontStyle.Bold)
        _expandedIconFont = New Font("Segoe UI Semibold", 11.0F, FontStyle.Bold)
        _expandedDetailFont = New Font("Segoe UI", 8.5F, FontStyle.Regular)
        Me.Text = "PMS Auto Backup"
        Me.FormBorderStyle = FormBorderStyle.None
        Me.StartPosition = FormStartPosition.Manual
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.Size = CompactSize
        Me.BackColor = Color.White
        Me.Cursor = Cursors.Hand
        Me.Padding = New Padding(0)

        _accentPanel = New Panel() With {
            .BackColor = Color.FromArgb(31, 157, 85),
            .Dock = DockStyle.Left,
            .Width = 3
        }
        Me.Controls.Add(_accentPanel)

        _iconPanel = New Panel() With {
            .BackColor = Color.FromArgb(232, 248, 239),
            .Location = New Point(19, 18),
            .Size = New Size(48, 48)
        }
        _iconLabel = New Label() With {
            .Dock = DockStyle.Fill,
            .Text = "BK",
            .TextAlign = ContentAlignment.MiddleCenter,
            .ForeColor = Color.FromArgb(22, 124, 67),
            .Font = _expandedIconFont
        }
        _iconPanel.Controls.Add(_iconLabel)
        Me.Controls.Add(_iconPanel)

        _titleLabel = New Label() With {
            .AutoSize = False,
            .Location = New Point(9, 2),
            .Size = New Size(108, 16),
            .Text = CompactCaption,
            .TextAlign = ContentAlignment.MiddleLeft,
            .ForeColor = Color.FromArgb(28, 38, 48),
            .Font = _compactTitleFont
        }
        Me.Controls.Add(_titleLabel)

        _detailLabel = New Label() With {
            .AutoEllipsis = True,
            .Location = New Point(80, 39),
            .Size = New Size(268, 37),
            .Text = "Preparing backup..." & Environment.NewLine & "Click to view details and controls",
            .ForeColor = Color.FromArgb(85, 96, 108),
            .Font = _expandedDetailFont,
            .Visible = False
        }
        Me.Controls.Add(_detailLabel)
        ' The icon starts hidden because the window opens at compact size; ApplyExpandedLayout
        ' reveals it with the details.
        _iconPanel.Visible = False

        ' Polling the cursor against the form bounds treats moving between child controls as
        ' staying inside the popup.
        _hoverTimer = New Timer() With {
            .Interval = 100
        }
        AddHandler _hoverTimer.Tick, AddressOf HoverTimerTick
        ' Both helpers walk only the children present when they are called, so they run after
        ' every control has been added.
        AddClickHandler(Me)
        AddHoverHandler(Me)
    End Sub

    ''' <summary>
    ''' Returning True lets the popup appear without taking focus from the active window.
    ''' </summary>
    Protected Overrides ReadOnly Property ShowWithoutActivation As Boolean
        Get
            Return True
        End Get
    End Property

    Friend Sub UpdateStatus(ByVal snapshot As AutoBackupServiceSnapshot)
        ' Prefers the short action text and falls back to the service description when it is null,
        ' empty or whitespace.
        Dim currentAction As String = snapshot.ShortCurrentAction
        If String.IsNullOrWhiteSpace(currentAction) Then
            currentAction = snapshot.ServiceDescription
        End If

        _expandedTitleText = snapshot.ServiceDescription
        _detailLabel.Text = currentAction & Environment.NewLine & "Click to view details and controls"
        ' In compact mode the title keeps the fixed caption; the stored text waits for the next
        ' expansion.
        If _isExpanded Then
            _titleLabel.Text = _expandedTitleText
        End If
    End Sub

    Friend Sub MoveToBottomRight(ByVal owner As Control)
        Dim workingArea As Rectangle
        ' Screen.FromControl needs a window handle, so with no owner, or before its handle exists,
        ' the primary screen is used.
        If owner IsNot Nothing AndAlso owner.IsHandleCreated Then
            workingArea = Screen.FromControl(owner).WorkingArea
        Else
            workingArea = Screen.PrimaryScreen.WorkingArea
        End If
        _anchorWorkingArea = workingArea
        AnchorToBottomRight()
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)
        ' Each time the popup is shown it resets to compact and re-anchors; hiding stops the
        ' timer, which is checked because it may not exist yet.
        If Me.Visible Then
            ApplyCompactLayout()
        ElseIf _hoverTimer IsNot Nothing Then
            _hoverTimer.Stop()
        End If
    End Sub

    Private Sub ApplyCompactLayout()
        _isExpanded = False
        ' SuspendLayout batches the size and child changes so they are laid out once on
        ' ResumeLayout.
        Me.SuspendLayout()
        Me.Size = CompactSize
        _accentPanel.Width = 3
        _iconPanel.Visible = False
        _detailLabel.Visible = False

        _titleLabel.Location = New Point(9, 2)
        _titleLabel.Size = New Size(108, 16)
        _titleLabel.TextAlign = ContentAlignment.MiddleLeft
        _titleLabel.Font = _compactTitleFont
        _titleLabel.Text = CompactCaption

        Me.ResumeLayout()
        ' Re-anchoring after resizing keeps the right and bottom edges fixed; with a working area
        ' right edge of 1920 and width 125, X = 1920 - 125 - 14 = 1781.
        AnchorToBottomRight()
    End Sub

    Private Sub ApplyExpandedLayout()
        ' Returning early avoids redoing the layout each time the cursor crosses into another
        ' child control.
        If _isExpanded Then
            Return
        End If

        _isExpanded = True
        Me.SuspendLayout()
        Me.Size = ExpandedSize
        _accentPanel.Width = 7

        _iconPanel.Location = New Point(19, 18)
        _iconPanel.Size = New Size(48, 48)
        _iconPanel.Visible = True

        _detailLabel.Location = New Point(80, 39)
        _detailLabel.Size = New Size(268, 37)
        _detailLabel.Visible = True

        _titleLabel.Location = New Point(80, 13)
        _titleLabel.Size = New Size(268, 25)
        _titleLabel.TextAlign = ContentAlignment.TopLeft
        _titleLabel.Font = _expandedTitleFont
        _titleLabel.Text = _expandedTitleText

        Me.ResumeLayout()
        ' Expansion grows up and left from the same corner: a width of 365 gives X = 1920 - 365 -
        ' 14 = 1541.
        AnchorToBottomRight()
    End Sub

    Private Sub AnchorToBottomRight()
        If _anchorWorkingArea = Rectangle.Empty Then
            Return
        End If
        ' Leaves a 14-pixel margin from the right and bottom edges of the working area.
        Me.Location = New Point(_anchorWorkingArea.Right - Me.Width - 14, _anchorWorkingArea.Bottom - Me.Height - 14)
    End Sub

    Private Sub AddHoverHandler(ByVal parent As Control)
        AddHandler parent.MouseEnter, AddressOf PopupMouseEntered
        For Each child As Control In parent.Controls
            AddHoverHandler(child)
        Next
    End Sub

    Private Sub PopupMouseEntered(ByVal sender As Object, ByVal e As EventArgs)
        ApplyExpandedLayout()
        ' Stopping before starting restarts the full 100 ms interval on each entry.
        _hoverTimer.Stop()
        _hoverTimer.Start()
    End Sub

    Private Sub HoverTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.Visible Then
            _hoverTimer.Stop()
            Return
        End If
        ' Cursor.Position and Bounds are both in screen coordinates, so the cursor counts as
        ' inside whether it is over the form or over a child.
        If Me.Bounds.Contains(Windows.Forms.Cursor.Position) Then
            Return
        End If

        _hoverTimer.Stop()
        ' Collapsing re-anchors, so the window shrinks back toward the corner rather than toward
        ' its top-left.
        ApplyCompactLayout()
    End Sub

    Private Sub AddClickHandler(ByVal parent As Control)
        AddHandler parent.Click, AddressOf PopupClicked
        For Each child As Control In parent.Controls
            ' Children get the hand cursor as well because each of them also forwards clicks.
            child.Cursor = Cursors.Hand
            AddClickHandler(child)
        Next
    End Sub

    Private Sub PopupClicked(ByVal sender As Object, ByVal e As EventArgs)
        ' With no callback, clicks do nothing.
        If _openDetails IsNot Nothing Then
            _openDetails.Invoke()
        End If
    End Sub
End Class
