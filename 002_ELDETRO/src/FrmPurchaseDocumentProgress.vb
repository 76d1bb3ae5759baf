''' <summary>
''' Progress dialog shown while a purchase invoice is processed, with a marquee bar and the file
''' name. It owns a CancellationTokenSource whose token the caller passes to the long-running work.
''' Clicking Cancel, or closing the form before Finish is called, cancels that token. Finish marks
''' the work completed before closing, so a close after success leaves the token uncancelled.
''' </summary>
Public Class FrmPurchaseDocumentProgress

    ''' <summary>
    ''' One token source lives as long as the form, and once cancelled it stays cancelled.
    ''' </summary>
    Private ReadOnly _cancellation As New Threading.CancellationTokenSource()
    Private _completed As Boolean

    Public ReadOnly Property CancellationToken As Threading.CancellationToken
        Get
            Return _cancellation.Token
        End Get
    End Property

    Public Sub New(fileName As String)
        AutoScaleMode = AutoScaleMode.Dpi
        BackColor = Color.White
        ClientSize = New Size(430, 190)
        ' Without a control box the title bar has no close button, leaving Cancel and Finish as
        ' the visible ways out.
        ControlBox = False
        Font = New Font("Segoe UI", 9.0F, FontStyle.Regular)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowIcon = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Processing purchase invoice"

        Dim titleLabel As New Label() With {
            .AutoSize = True,
            .Font = New Font("Segoe UI Semibold", 12.0F, FontStyle.Bold),
            .ForeColor = Color.FromArgb(28, 42, 56),
            .Location = New Point(22, 20),
            .Text = "Reading invoice with Brilelio Document Intelligence"
        }

        Dim fileLabel As New Label() With {
            .AutoEllipsis = True,
            .ForeColor = Color.FromArgb(77, 91, 105),
            .Location = New Point(24, 55),
            .Size = New Size(380, 22),
            .Text = IO.Path.GetFileName(fileName)
        }

        Dim progressBar As New ProgressBar() With {
            .Location = New Point(24, 86),
            .MarqueeAnimationSpeed = 28,
            .Size = New Size(380, 18),
            .Style = ProgressBarStyle.Marquee
        }

        Dim noteLabel As New Label() With {
            .AutoSize = True,
            .ForeColor = Color.FromArgb(94, 105, 116),
            .Location = New Point(24, 116),
            .Text = "This can take longer for scanned or multi-page documents."
        }

        _cancelButton = New Button() With {
            .BackColor = Color.White,
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(322, 145),
            .Size = New Size(82, 30),
            .Text = "Cancel",
            .UseVisualStyleBackColor = False
        }
        _cancelButton.FlatAppearance.BorderColor = Color.FromArgb(181, 190, 199)
        AddHandler _cancelButton.Click, AddressOf CancelProcessing

        Controls.Add(titleLabel)
        Controls.Add(fileLabel)
        Controls.Add(progressBar)
        Controls.Add(noteLabel)
        Controls.Add(_cancelButton)
    End Sub

    Public Sub Finish()
        _completed = True
        ' The IsDisposed check skips Close when Finish runs after the form has already been closed
        ' and disposed.
        If Not IsDisposed Then Close()
    End Sub

    Private Sub CancelProcessing(sender As Object, e As EventArgs)
        ' A second click does nothing. The form stays open after cancelling until the caller
        ' reacts to the token and calls Finish.
        If _cancellation.IsCancellationRequested Then Return

        _cancelButton.Enabled = False
        _cancelButton.Text = "Cancelling..."
        _cancellation.Cancel()
    End Sub

    Protected Overrides Sub OnFormClosing(e As FormClosingEventArgs)
        ' Closing the form after Finish does not cancel the token, while closing it any other way,
        ' such as by Alt+F4, cancels the work.
        If Not _completed AndAlso Not _cancellation.IsCancellationRequested Then
            _cancellation.Cancel()
        End If
        MyBase.OnFormClosing(e)
    End Sub
End Class
