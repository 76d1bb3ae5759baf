''' <summary>
''' Dialog that asks where a purchase invoice comes from: a ready JSON file, or a PDF or image sent
''' for document extraction. The caller shows it and then reads SelectedSource. Either option button
''' sets SelectedSource, sets DialogResult to OK and closes the form. Cancel or Escape leaves
''' SelectedSource at None with DialogResult Cancel. BuildInterface lays out all controls in code,
''' and CreateOptionButton builds each option as a large two-line button with a status badge label
''' inside it.
''' </summary>
Public Class FrmPurchaseInvoiceImport

    ''' <summary>
    ''' Stays None unless an option is clicked, so it remains None after Cancel, Escape or any other
    ''' close.
    ''' </summary>
    Public Property SelectedSource As PurchaseInvoiceImportSource = PurchaseInvoiceImportSource.None

    Public Sub New()
        BuildInterface()
    End Sub

    Private Sub BuildInterface()
        ' Layout is suspended while many properties and controls are set. ResumeLayout(False) does
        ' not force an immediate layout pass, so layout happens when the form is shown.
        SuspendLayout()

        AutoScaleMode = AutoScaleMode.Dpi
        BackColor = Color.FromArgb(246, 248, 251)
        ClientSize = New Size(510, 350)
        Font = New Font("Segoe UI", 9.0F, FontStyle.Regular)
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowIcon = False
        StartPosition = FormStartPosition.CenterParent
        Text = "Import Purchase Invoice"

        Dim header As New Panel() With {
            .BackColor = Color.FromArgb(25, 73, 106),
            .Dock = DockStyle.Top,
            .Height = 68
        }

        Dim titleLabel As New Label() With {
            .AutoSize = True,
            .ForeColor = Color.White,
            .Font = New Font("Segoe UI Semibold", 14.0F, FontStyle.Bold),
            .Location = New Point(22, 13),
            .Text = "Import Purchase Invoice"
        }

        Dim subtitleLabel As New Label() With {
            .AutoSize = True,
            .ForeColor = Color.FromArgb(218, 230, 239),
            .Location = New Point(24, 42),
            .Text = "Choose the source of the invoice data."
        }

        header.Controls.Add(titleLabel)
        header.Controls.Add(subtitleLabel)

        ' Both options pass the same "Ready" badge text and green colours, but the parameters
        ' allow a different badge for each option.
        Dim jsonButton = CreateOptionButton("JSON File",
                                            "Import a ready PMS purchase-invoice JSON file.",
                                            "Ready",
                                            Color.FromArgb(17, 94, 56),
                                            Color.FromArgb(220, 247, 232),
                                            AddressOf SelectJson)
        jsonButton.Location = New Point(22, 88)

        Dim documentButton = CreateOptionButton("PDF / Image",
                                                "Process with Brilelio Document Intelligence.",
                                                "Ready",
                                                Color.FromArgb(17, 94, 56),
                                                Color.FromArgb(220, 247, 232),
                                                AddressOf SelectDocument)
        documentButton.Location = New Point(22, 174)

        Dim noteLabel As New Label() With {
            .ForeColor = Color.FromArgb(76, 88, 100),
            .Location = New Point(24, 267),
            .Size = New Size(365, 38),
            .Text = "Invoice data is added to Purchase Entry for review." & vbCrLf &
                    "Nothing is saved automatically."
        }

        ' A button with DialogResult Cancel closes the modal dialog when clicked without needing a
        ' handler. Making it the form's CancelButton lets Escape do the same.
        Dim cancelActionButton As New Button() With {
            .BackColor = Color.White,
            .DialogResult = DialogResult.Cancel,
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(404, 292),
            .Size = New Size(82, 30),
            .Text = "Cancel",
            .UseVisualStyleBackColor = False
        }
        cancelActionButton.FlatAppearance.BorderColor = Color.FromArgb(181, 190, 199)
        cancelActionButton.FlatAppearance.MouseOverBackColor = Color.FromArgb(238, 241, 244)
        CancelButton = cancelActionButton

        Controls.Add(header)
        Controls.Add(jsonButton)
        Controls.Add(documentButton)
        Controls.Add(noteLabel)
        Controls.Add(cancelActionButton)

        ResumeLayout(False)
    End Sub

    ''' <summary>
    ''' The 122-pixel right padding keeps the two-line title and description in the left part of the
    ''' button, away from the badge placed at x=334 inside the 464-pixel width.
    ''' </summary>
    Private Function CreateOptionButton(titleText As String,
                                        descriptionText As String,
                                        statusText As String,
                                        statusColor As Color,
                                        statusBackColor As Color,
                                        clickHandler As EventHandler) As Button
        Dim button As New Button() With {
            .BackColor = Color.White,
            .Cursor = Cursors.Hand,
            .FlatStyle = FlatStyle.Flat,
            .Font = New Font("Segoe UI Semibold", 10.0F, FontStyle.Bold),
            .ForeColor = Color.FromArgb(31, 42, 53),
            .Padding = New Padding(14, 0, 122, 0),
            .Size = New Size(464, 72),
            .Text = titleText & vbCrLf & descriptionText,
            .TextAlign = ContentAlignment.MiddleLeft,
            .UseVisualStyleBackColor = False
        }
        button.FlatAppearance.BorderColor = Color.FromArgb(207, 214, 221)
        button.FlatAppearance.MouseOverBackColor = Color.FromArgb(239, 247, 252)

        Dim status As New Label() With {
            .AutoSize = False,
            .BackColor = statusBackColor,
            .BorderStyle = BorderStyle.FixedSingle,
            .Cursor = Cursors.Hand,
            .Font = New Font("Segoe UI", 8.0F, FontStyle.Bold),
            .ForeColor = statusColor,
            .Location = New Point(334, 10),
            .Size = New Size(112, 24),
            .Text = statusText,
            .TextAlign = ContentAlignment.MiddleCenter
        }

        AddHandler button.Click, clickHandler
        ' The badge is a child Label that would receive clicks over its area instead of the
        ' button, so it gets the same handler. The sender is then the Label, which the handlers
        ' ignore.
        AddHandler status.Click, clickHandler
        button.Controls.Add(status)
        Return button
    End Function

    Private Sub SelectJson(sender As Object, e As EventArgs)
        SelectedSource = PurchaseInvoiceImportSource.JsonFile
        ' For a modal dialog, setting DialogResult alone ends ShowDialog, and the Close call also
        ' closes the form when it is shown modeless.
        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub SelectDocument(sender As Object, e As EventArgs)
        ' Same sequence as SelectJson, but the choice is DocumentFile so the caller goes on to
        ' document extraction.
        SelectedSource = PurchaseInvoiceImportSource.DocumentFile
        DialogResult = DialogResult.OK
        Close()
    End Sub
End Class
