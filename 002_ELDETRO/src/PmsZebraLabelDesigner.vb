' Builds ZPL label templates interactively: a grid edits the positions, sizes and sample values of
' a fixed set of fields, a canvas draws a scaled approximation, and a read-only box shows the
' generated ZPL. The single designerFields list is shared by the grid binding, BuildZpl, the paint
' handler and the metadata loader. Every control change funnels into RefreshDesign, which
' regenerates the ZPL and repaints. BuildZpl embeds the whole layout as ^FX comment lines, so
' LoadDesignerMetadata can rebuild the design from a saved .prn, and saving exposes cloned fields
' through SavedLayout.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Text

Public Class PmsZebraLabelDesigner
    Inherits Form

    ''' <summary>
    ''' Shared working set: bound to fieldGrid, serialized by BuildZpl, drawn by PreviewCanvasPaint
    ''' and updated in place by LoadDesignerMetadata, so every path sees the same field objects.
    ''' </summary>
    Private ReadOnly designerFields As New BindingList(Of PmsZebraDesignerField)()
    Private ReadOnly fieldGrid As New DataGridView()
    Private ReadOnly previewCanvas As New PmsZebraPreviewCanvas()
    Private ReadOnly zplPreview As New TextBox()
    Private ReadOnly presetCombo As New ComboBox()
    Private ReadOnly barcodeTypeCombo As New ComboBox()
    Private ReadOnly widthDots As New NumericUpDown()
    Private ReadOnly heightDots As New NumericUpDown()
    Private ReadOnly dpiCombo As New ComboBox()
    Private ReadOnly hintLabel As New Label()
    Private ReadOnly manualDuplexCheck As New CheckBox()

    ''' <summary>
    ''' Set only by a successful save, just before DialogResult becomes OK; it stays Nothing when
    ''' the form is closed any other way.
    ''' </summary>
    Public Property SavedLayout As PmsZebraDesignerResult

    ''' <summary>
    ''' Controls must exist before AddDefaultFields and RefreshDesign run, because RefreshDesign
    ''' reads the combos, numeric boxes and check box while building the ZPL.
    ''' </summary>
    Public Sub New()
        Me.Text = "Zebra PRN Label Designer"
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MinimumSize = New Size(1040, 650)
        Me.Size = New Size(1250, 760)
        Me.BackColor = Color.White
        Me.Font = New Font("Segoe UI", 9.0F)

        ConfigureTopPanel()
        ConfigureFieldGrid()
        ConfigurePreview()
        ConfigureZplPreview()
        ConfigureButtons()
        AddDefaultFields()
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Restores a design from a .prn written by this form. A blank name or a path that does not
    ''' exist returns quietly and leaves the current design; read failures and files without the
    ''' designer marker are reported in a message box.
    ''' </summary>
    Public Sub LoadReferencedTemplate(ByVal templateFile As String)
        If String.IsNullOrWhiteSpace(templateFile) Then Return
        ' Names such as \ZebraTemplates\a.prn, the form CreateResult stores, are resolved against
        ' the startup folder.
        Dim fullTemplatePath = ResolveTemplatePath(templateFile)
        If Not IO.File.Exists(fullTemplatePath) Then Return

        Try
            LoadDesignerMetadata(IO.File.ReadAllLines(fullTemplatePath, Encoding.ASCII))
            RefreshDesign()
        Catch ex As Exception
            MessageBox.Show("The selected PRN is not a PMS Designer PRN. A new design was opened instead." & Environment.NewLine & ex.Message, "Zebra PRN Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub ConfigureTopPanel()
        Dim panel As New Panel() With {
            .Dock = DockStyle.Top,
            .Height = 78,
            .BackColor = Color.FromArgb(245, 248, 252)
        }
        Controls.Add(panel)

        AddTopLabel(panel, "Preset", 12, 12)
        presetCombo.DropDownStyle = ComboBoxStyle.DropDownList
        presetCombo.Items.AddRange(New Object() {"2 x 1 inch", "3 x 1.5 inch", "4 x 2 inch", "Custom"})
        ' Index 1 is selected before the handler is attached, so PresetChanged does not fire
        ' during construction; the numeric boxes start at the matching 960 x 480 through
        ' ConfigureNumber.
        presetCombo.SelectedIndex = 1
        presetCombo.Location = New Point(12, 32)
        presetCombo.Size = New Size(138, 24)
        AddHandler presetCombo.SelectedIndexChanged, AddressOf PresetChanged
        panel.Controls.Add(presetCombo)

        AddTopLabel(panel, "Density", 166, 12)
        dpiCombo.DropDownStyle = ComboBoxStyle.DropDownList
        dpiCombo.Items.AddRange(New Object() {"8 dpmm (203 dpi)", "12 dpmm (300 dpi)"})
        dpiCombo.SelectedIndex = 0
        dpiCombo.Location = New Point(166, 32)
        dpiCombo.Size = New Size(138, 24)
        AddHandler dpiCombo.SelectedIndexChanged, AddressOf DesignerValueChanged
        panel.Controls.Add(dpiCombo)

        AddTopLabel(panel, "Width (dots)", 320, 12)
        ' The width and height minimums of 160 and 80 dots keep the divisors in PreviewCanvasPaint
        ' above zero.
        ConfigureNumber(widthDots, 320, 32, 80, 160, 3200, 960)
        AddHandler widthDots.ValueChanged, AddressOf DesignerValueChanged
        panel.Controls.Add(widthDots)

        AddTopLabel(panel, "Height (dots)", 414, 12)
        ConfigureNumber(heightDots, 414, 32, 80, 80, 3200, 480)
        AddHandler heightDots.ValueChanged, AddressOf DesignerValueChanged
        panel.Controls.Add(heightDots)

        AddTopLabel(panel, "Barcode type", 510, 12)
        barcodeTypeCombo.DropDownStyle = ComboBoxStyle.DropDownList
        barcodeTypeCombo.Items.AddRange(New Object() {"Code 128", "Code 39", "EAN-13"})
        barcodeTypeCombo.SelectedIndex = 0
        barcodeTypeCombo.Location = New Point(510, 32)
        barcodeTypeCombo.Size = New Size(118, 24)
        AddHandler barcodeTypeCombo.SelectedIndexChanged, AddressOf DesignerValueChanged
        panel.Controls.Add(barcodeTypeCombo)

        hintLabel.AutoSize = False
        hintLabel.Location = New Point(648, 15)
        hintLabel.Size = New Size(570, 48)
        hintLabel.ForeColor = Color.FromArgb(40, 75, 120)
        hintLabel.Text = "Select a field below and change its X/Y position, font dots, maximum text length or sample value. The preview and PRN update immediately."
        panel.Controls.Add(hintLabel)
    End Sub

    Private Sub ConfigureFieldGrid()
        Dim group As New GroupBox() With {
            .Text = "Fields and live positions",
            .Location = New Point(12, 88),
            .Size = New Size(610, 350),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        }
        Controls.Add(group)

        fieldGrid.Dock = DockStyle.Fill
        fieldGrid.AutoGenerateColumns = False
        fieldGrid.AllowUserToAddRows = False
        fieldGrid.AllowUserToDeleteRows = False
        fieldGrid.AllowUserToResizeRows = False
        fieldGrid.RowHeadersVisible = False
        fieldGrid.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        fieldGrid.MultiSelect = False
        fieldGrid.BackgroundColor = Color.White
        fieldGrid.DataSource = designerFields

        AddFieldColumn(New DataGridViewCheckBoxColumn(), "Enabled", "Use", 42, False)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "DisplayName", "Field", 92, True)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "X", "X", 44, False)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "Y", "Y", 44, False)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "FontDots", "Font", 48, False)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "MaxCharacters", "Max", 45, False)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "SampleValue", "Preview value", 170, False)
        AddFieldColumn(New DataGridViewTextBoxColumn(), "PmsLine", "PMS line", 58, True)

        AddHandler fieldGrid.CurrentCellDirtyStateChanged, AddressOf FieldGridCurrentCellDirtyStateChanged
        AddHandler fieldGrid.CellValueChanged, AddressOf FieldGridCellValueChanged
        ' Suppresses the grid's default error dialog when typed text cannot be converted, for
        ' example letters entered in the X column.
        AddHandler fieldGrid.DataError, Sub(sender, e) e.ThrowException = False
        group.Controls.Add(fieldGrid)
    End Sub

    Private Sub ConfigurePreview()
        Dim group As New GroupBox() With {
            .Text = "Live label preview",
            .Location = New Point(634, 88),
            .Size = New Size(590, 350),
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        }
        Controls.Add(group)

        previewCanvas.Dock = DockStyle.Fill
        previewCanvas.BackColor = Color.FromArgb(238, 242, 247)
        AddHandler previewCanvas.Paint, AddressOf PreviewCanvasPaint
        group.Controls.Add(previewCanvas)
    End Sub

    Private Sub ConfigureZplPreview()
        Dim group As New GroupBox() With {
            .Text = "Generated Zebra PRN / ZPL",
            .Location = New Point(12, 447),
            .Size = New Size(1212, 208),
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        }
        Controls.Add(group)

        zplPreview.Dock = DockStyle.Fill
        zplPreview.Multiline = True
        zplPreview.ReadOnly = True
        zplPreview.ScrollBars = ScrollBars.Both
        ' Wrapping is off so each ZPL line stays one visual line, matching the PMS line numbers
        ' shown in the grid.
        zplPreview.WordWrap = False
        zplPreview.Font = New Font("Consolas", 9.0F)
        group.Controls.Add(zplPreview)
    End Sub

    Private Sub ConfigureButtons()
        Dim saveButton As New Button() With {
            .Text = "Save .PRN and Use",
            .BackColor = Color.Lime,
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(930, 665),
            .Size = New Size(150, 30),
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        }
        AddHandler saveButton.Click, AddressOf SaveButtonClick
        Controls.Add(saveButton)

        Dim closeButton As New Button() With {
            .Text = "Close",
            .BackColor = Color.LightGray,
            .FlatStyle = FlatStyle.Flat,
            .Location = New Point(1090, 665),
            .Size = New Size(134, 30),
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        }
        AddHandler closeButton.Click, Sub(sender, e) Me.Close()
        Controls.Add(closeButton)

        Dim resetButton As New Button() With {
            .Text = "Reset Design",
            .Location = New Point(12, 665),
            .Size = New Size(110, 30),
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        }
        AddHandler resetButton.Click, AddressOf ResetButtonClick
        Controls.Add(resetButton)

        manualDuplexCheck.Text = "Manual duplex: turn/reload sheets after Side 1"
        manualDuplexCheck.Location = New Point(138, 670)
        manualDuplexCheck.Size = New Size(355, 20)
        manualDuplexCheck.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        manualDuplexCheck.ForeColor = Color.FromArgb(120, 55, 0)
        AddHandler manualDuplexCheck.CheckedChanged, AddressOf DesignerValueChanged
        Controls.Add(manualDuplexCheck)

        Dim evenLabel As New Label() With {
            .Text = "Odd quantities are padded by one. Barcode record saving remains separate.",
            .Location = New Point(500, 672),
            .Size = New Size(420, 20),
            .Anchor = AnchorStyles.Bottom Or AnchorStyles.Left,
            .ForeColor = Color.DimGray
        }
        Controls.Add(evenLabel)
    End Sub

    Private Sub AddDefaultFields()
        ' Clears first so a reset replaces the list instead of appending; these keys are the names
        ' BuildZpl, GetField and CreateResult look up, and Barcode is the only key that gets
        ' barcode output.
        designerFields.Clear()
        designerFields.Add(New PmsZebraDesignerField("Product", "Product Name", True, 20, 20, 30, 30, "PMS TEST PARACETAMOL 500"))
        designerFields.Add(New PmsZebraDesignerField("Batch", "Batch", True, 20, 65, 22, 18, "BATCH-2608"))
        designerFields.Add(New PmsZebraDesignerField("Mfg", "Manufacturer", False, 20, 96, 20, 25, "TEST MANUFACTURER"))
        designerFields.Add(New PmsZebraDesignerField("Mrp", "MRP", True, 20, 126, 22, 12, "25.00"))
        designerFields.Add(New PmsZebraDesignerField("Quantity", "Quantity", True, 210, 126, 22, 8, "1"))
        designerFields.Add(New PmsZebraDesignerField("SaleRate", "Sale Rate", False, 20, 158, 20, 12, "20.00"))
        designerFields.Add(New PmsZebraDesignerField("TradeRate", "Trade Rate", False, 210, 158, 20, 12, "18.00"))
        designerFields.Add(New PmsZebraDesignerField("ProductCode", "Product Code", False, 20, 188, 20, 18, "PRD-1001"))
        designerFields.Add(New PmsZebraDesignerField("ExpDate", "Expiry Date", False, 210, 188, 20, 10, "08/2028"))
        designerFields.Add(New PmsZebraDesignerField("Barcode", "Barcode", True, 20, 225, 80, 13, "8901234567890"))
    End Sub

    ''' <summary>
    ''' Setting the preset back to index 1 may fire PresetChanged and the numeric handlers, so
    ''' RefreshDesign can run several times; the final explicit call covers the case where no
    ''' selection actually changed.
    ''' </summary>
    Private Sub ResetButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        AddDefaultFields()
        presetCombo.SelectedIndex = 1
        barcodeTypeCombo.SelectedIndex = 0
        manualDuplexCheck.Checked = False
        RefreshDesign()
    End Sub

    ''' <summary>
    ''' Custom matches no case and keeps the current dimensions. Choosing 4 x 2 inch sets 1280 by
    ''' 640; each assignment that changes a value fires DesignerValueChanged, and the call at the
    ''' end refreshes once more.
    ''' </summary>
    Private Sub PresetChanged(ByVal sender As Object, ByVal e As EventArgs)
        Select Case presetCombo.Text
            Case "2 x 1 inch"
                widthDots.Value = 640
                heightDots.Value = 320
            Case "3 x 1.5 inch"
                widthDots.Value = 960
                heightDots.Value = 480
            Case "4 x 2 inch"
                widthDots.Value = 1280
                heightDots.Value = 640
        End Select
        RefreshDesign()
    End Sub

    Private Sub DesignerValueChanged(ByVal sender As Object, ByVal e As EventArgs)
        RefreshDesign()
    End Sub

    Private Sub FieldGridCurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs)
        ' A checkbox cell reports its value only after the edit is committed, so committing on the
        ' dirty notice makes toggling Use update the preview at once instead of after the cell
        ' loses focus.
        If fieldGrid.IsCurrentCellDirty Then fieldGrid.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub FieldGridCellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs)
        ' Header cells report row index -1 and are ignored.
        If e.RowIndex >= 0 Then RefreshDesign()
    End Sub

    Private Sub RefreshDesign()
        ' Returns early while the list is empty, such as between Clear and the first Add.
        If designerFields.Count = 0 Then Return

        ' Generating the live preview also assigns each enabled field to its exact PRN line number.
        Dim livePrn As String = BuildZpl()
        zplPreview.Text = livePrn
        ' Repaints the grid so the PMS line column shows the numbers BuildZpl has just assigned.
        fieldGrid.Refresh()
        previewCanvas.Invalidate()
    End Sub

    ''' <summary>
    ''' Emits the header, one ^FX metadata line per field whether enabled or not, the ^PW and ^LL
    ''' size lines, then printable lines for enabled fields only, followed by the quantity line and
    ''' ^XZ. Because the metadata line count equals the field count, adding a field shifts every
    ''' PmsLine. With the ten defaults, Product gets 18, Batch 19, Mrp 20 and Quantity 21; Barcode's
    ''' ^BY line takes 22, so its ^FO line is 23.
    ''' </summary>
    Private Function BuildZpl() As String
        Dim lines As New List(Of String)()
        lines.Add("^XA")
        lines.Add("^CI28")
        ' Marker line that LoadDesignerMetadata requires; a file without it is rejected.
        lines.Add("^FXPMS-ZEBRA-DESIGNER|1")
        lines.Add("^FXPMSD-BARCODETYPE|" & EscapeMetadata(barcodeTypeCombo.Text))
        lines.Add("^FXPMSD-MANUALDUPLEX|" & If(manualDuplexCheck.Checked, "1", "0"))

        For Each field In designerFields
            ' Pipe-separated parts: key, enabled flag, X, Y, font dots, maximum characters, sample
            ' value. Only the sample needs escaping, since the other parts are numbers or fixed
            ' keys.
            lines.Add("^FXPMSD|" & field.Key & "|" & If(field.Enabled, "1", "0") & "|" & field.X.ToString() & "|" & field.Y.ToString() & "|" & field.FontDots.ToString() & "|" & field.MaxCharacters.ToString() & "|" & EscapeMetadata(field.SampleValue))
        Next

        lines.Add("^PW" & Convert.ToInt32(widthDots.Value).ToString())
        lines.Add("^LL" & Convert.ToInt32(heightDots.Value).ToString())

        For Each field In designerFields
            ' Reset to 0 first so disabled fields show no line. lines.Count + 1 is the 1-based
            ' position the next Add occupies, which matches the saved file because the lines are
            ' joined one per line.
            field.PmsLine = 0
            If Not field.Enabled Then Continue For

            If field.Key = "Barcode" Then
                ' The barcode field's font dots serve as bar height, raised to at least 40; this
                ' ^BY line precedes the ^FO line, so PmsLine is taken after it.
                lines.Add("^BY2,2," & Math.Max(40, field.FontDots).ToString())
                field.PmsLine = lines.Count + 1
                lines.Add("^FO" & field.X.ToString() & "," & field.Y.ToString() & GetBarcodeCommand(field.FontDots) & "^FD" & EscapeZplField(field.SampleValue) & "^FS")
            Else
                field.PmsLine = lines.Count + 1
                lines.Add("^FO" & field.X.ToString() & "," & field.Y.ToString() & "^A0N," & field.FontDots.ToString() & "," & field.FontDots.ToString() & "^FD" & EscapeZplField(field.SampleValue) & "^FS")
            End If
        Next

        ' Requests a single printed copy.
        lines.Add("^PQ1,0,1,Y")
        lines.Add("^XZ")
        ' The trailing newline terminates the last command line in the written file.
        Return String.Join(Environment.NewLine, lines.ToArray()) & Environment.NewLine
    End Function

    ''' <summary>
    ''' Any combo text other than Code 39 or EAN-13 falls back to Code 128. Heights below 40 are
    ''' raised, so a height of 25 gives ^BCN,40,Y,N,N.
    ''' </summary>
    Private Function GetBarcodeCommand(ByVal barcodeHeight As Integer) As String
        Select Case barcodeTypeCombo.Text
            Case "Code 39"
                Return "^B3N,N," & Math.Max(40, barcodeHeight).ToString() & ",Y,N"
            Case "EAN-13"
                Return "^BEN," & Math.Max(40, barcodeHeight).ToString() & ",Y"
            Case Else
                Return "^BCN," & Math.Max(40, barcodeHeight).ToString() & ",Y,N,N"
        End Select
    End Function

    Private Sub PreviewCanvasPaint(ByVal sender As Object, ByVal e As PaintEventArgs)
        e.Graphics.SmoothingMode = SmoothingMode.AntiAlias

        Dim widthValue = Convert.ToInt32(widthDots.Value)
        Dim heightValue = Convert.ToInt32(heightDots.Value)
        ' Leaves a 34-pixel margin, 17 per side, and keeps the factor positive when the canvas is
        ' smaller than that margin.
        Dim scaleX = CSng(Math.Max(1, previewCanvas.ClientSize.Width - 34)) / CSng(widthValue)
        Dim scaleY = CSng(Math.Max(1, previewCanvas.ClientSize.Height - 34)) / CSng(heightValue)
        ' The smaller factor preserves the label's aspect ratio. Example: a 588 x 330 canvas and a
        ' 960 x 480 label give 554/960 ≈ 0.577 and 296/480 ≈ 0.617, so 0.577 is used and the label
        ' is drawn about 554 x 277, centred at left 17 and top about 26.5.
        Dim scale = Math.Min(scaleX, scaleY)
        Dim left = (previewCanvas.ClientSize.Width - (widthValue * scale)) / 2.0F
        Dim top = (previewCanvas.ClientSize.Height - (heightValue * scale)) / 2.0F
        Dim labelRectangle As New RectangleF(left, top, widthValue * scale, heightValue * scale)

        e.Graphics.FillRectangle(Brushes.White, labelRectangle)
        e.Graphics.DrawRectangle(Pens.SlateGray, labelRectangle.X, labelRectangle.Y, labelRectangle.Width, labelRectangle.Height)

        For Each field In designerFields
            If Not field.Enabled Then Continue For
            Dim drawX = left + (field.X * scale)
            Dim drawY = top + (field.Y * scale)

            If field.Key = "Barcode" Then
                DrawPreviewBarcode(e.Graphics, field.SampleValue, drawX, drawY, scale, field.FontDots)
            Else
                ' Font dots are scaled like positions, with a 6-pixel floor so small fonts stay
                ' legible.
                Dim fontPixels = Math.Max(6.0F, field.FontDots * scale)
                Using font As New Font("Arial", fontPixels, FontStyle.Regular, GraphicsUnit.Pixel)
                    e.Graphics.DrawString(field.SampleValue, font, Brushes.Black, drawX, drawY)
                End Using
            End If
        Next

        TextRenderer.DrawText(e.Graphics, "Preview only - the saved PRN is the printer source.", Me.Font, New Point(8, 6), Color.DimGray)
    End Sub

    ''' <summary>
    ''' Draws a placeholder pattern, not the selected symbology: for each character the low seven
    ''' bits of its code decide the bars. A set bit draws a black bar at least 1.5 px wide, a clear
    ''' bit leaves a gap, and a further gap of at least 0.8 px follows every bit. For '8' (code 56)
    ''' bits 3, 4 and 5 are set, giving three gaps then three bars; the value text is printed below.
    ''' </summary>
    Private Sub DrawPreviewBarcode(ByVal graphics As Graphics, ByVal value As String, ByVal startX As Single, ByVal startY As Single, ByVal scale As Single, ByVal height As Integer)
        Dim x = startX
        ' Bar height is the field's font dots scaled, never less than 35 pixels.
        Dim barcodeHeight = Math.Max(35.0F, height * scale)

        For Each character In value
            Dim pattern = AscW(character)
            For bit = 0 To 6
                Dim barWidth = If((pattern And (1 << bit)) <> 0, Math.Max(1.5F, scale * 2.0F), Math.Max(0.8F, scale))
                If (pattern And (1 << bit)) <> 0 Then graphics.FillRectangle(Brushes.Black, x, startY, barWidth, barcodeHeight)
                x += barWidth + Math.Max(0.8F, scale)
            Next
        Next

        TextRenderer.DrawText(graphics, value, Me.Font, New Point(CInt(startX), CInt(startY + barcodeHeight + 2.0F)), Color.Black)
    End Sub

    Private Sub SaveButtonClick(ByVal sender As Object, ByVal e As EventArgs)
        Dim zpl = BuildZpl()
        If Not zpl.Contains("^XA") OrElse Not zpl.Contains("^XZ") Then
            MessageBox.Show("The generated file is not a complete Zebra PRN.", "Zebra PRN Designer", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If

        ' Templates live under the application's startup folder; CreateDirectory does nothing when
        ' the folder already exists.
        Dim templateDirectory = IO.Path.Combine(Application.StartupPath, "ZebraTemplates")
        IO.Directory.CreateDirectory(templateDirectory)

        Using dialog As New SaveFileDialog()
            dialog.Title = "Save Zebra PRN Template"
            dialog.InitialDirectory = templateDirectory
            dialog.Filter = "Zebra PRN (*.prn)|*.prn"
            dialog.DefaultExt = "prn"
            dialog.FileName = "ZebraLabel_" & DateTime.Now.ToString("yyyyMMdd_HHmmss") & ".prn"
            If dialog.ShowDialog(Me) <> DialogResult.OK Then Return

            Dim savePath = IO.Path.GetFullPath(dialog.FileName)
            ' Appending the separator stops a sibling folder such as ZebraTemplatesOld from
            ' passing the prefix test; the comparison ignores case, as Windows paths do.
            If Not savePath.StartsWith(IO.Path.GetFullPath(templateDirectory) & IO.Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
                MessageBox.Show("Save the template inside the PMS ZebraTemplates folder so PMS can print it.", "Zebra PRN Designer", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' Written as ASCII, so characters outside that range are stored as '?'.
            IO.File.WriteAllText(savePath, zpl, Encoding.ASCII)
            SavedLayout = CreateResult(savePath)
            Me.DialogResult = DialogResult.OK
            Me.Close()
        End Using
    End Sub

    Private Function CreateResult(ByVal fullPath As String) As PmsZebraDesignerResult
        Dim result As New PmsZebraDesignerResult()
        ' Strips the startup folder and keeps the leading backslash: C:\App\ZebraTemplates\a.prn
        ' with startup C:\App gives \ZebraTemplates\a.prn, which ResolveTemplatePath turns back
        ' into a full path. The folder check in SaveButtonClick keeps the path under the startup
        ' folder.
        result.RelativeTemplateFile = fullPath.Substring(Application.StartupPath.Length).Replace("/", "\")
        result.Product = GetField("Product")
        result.Batch = GetField("Batch")
        result.Mfg = GetField("Mfg")
        result.Mrp = GetField("Mrp")
        result.Quantity = GetField("Quantity")
        result.SaleRate = GetField("SaleRate")
        result.TradeRate = GetField("TradeRate")
        result.ProductCode = GetField("ProductCode")
        result.ExpDate = GetField("ExpDate")
        result.Barcode = GetField("Barcode")
        result.ManualDuplex = manualDuplexCheck.Checked
        Return result
    End Function

    ''' <summary>
    ''' Returns the result of Clone rather than the bound list object; a key that is not present
    ''' yields a disabled entry with zero coordinates and an empty sample.
    ''' </summary>
    Private Function GetField(ByVal key As String) As PmsZebraDesignerField
        For Each field In designerFields
            If String.Equals(field.Key, key, StringComparison.OrdinalIgnoreCase) Then Return field.Clone()
        Next
        Return New PmsZebraDesignerField(key, key, False, 0, 0, 0, 0, String.Empty)
    End Function

    ''' <summary>
    ''' Checks every line against the metadata prefixes and updates existing field objects in place;
    ''' other lines, including ^PW and ^LL, are ignored. The marker may sit anywhere, and its
    ''' absence is detected only after all lines have been applied, when InvalidDataException is
    ''' thrown.
    ''' </summary>
    Private Sub LoadDesignerMetadata(ByVal zplLines As String())
        Dim designerFound = False
        For Each line In zplLines
            If line.StartsWith("^FXPMS-ZEBRA-DESIGNER|", StringComparison.OrdinalIgnoreCase) Then designerFound = True

            If line.StartsWith("^FXPMSD-BARCODETYPE|", StringComparison.OrdinalIgnoreCase) Then
                Dim barcodeParts = line.Split("|"c)
                ' Only a name already present in the combo is accepted; unknown types leave the
                ' selection unchanged.
                If barcodeParts.Length >= 2 AndAlso barcodeTypeCombo.Items.Contains(barcodeParts(1)) Then barcodeTypeCombo.SelectedItem = barcodeParts(1)
            End If

            If line.StartsWith("^FXPMSD-MANUALDUPLEX|", StringComparison.OrdinalIgnoreCase) Then
                Dim duplexParts = line.Split("|"c)
                manualDuplexCheck.Checked = duplexParts.Length >= 2 AndAlso duplexParts(1).Trim() = "1"
            End If

            ' The bar right after PMSD separates field lines from the -BARCODETYPE and
            ' -MANUALDUPLEX lines handled above.
            If Not line.StartsWith("^FXPMSD|", StringComparison.OrdinalIgnoreCase) Then Continue For

            Dim parts = line.Split("|"c)
            ' Lines with fewer than eight parts and keys that match no field are skipped; parts
            ' beyond the eighth are ignored.
            If parts.Length < 8 Then Continue For
            Dim field = FindField(parts(1))
            If field Is Nothing Then Continue For

            ' Only the exact text 1 enables a field, and numbers that fail to parse keep the
            ' field's current value.
            field.Enabled = parts(2) = "1"
            field.X = ReadInteger(parts(3), field.X)
            field.Y = ReadInteger(parts(4), field.Y)
            field.FontDots = ReadInteger(parts(5), field.FontDots)
            field.MaxCharacters = ReadInteger(parts(6), field.MaxCharacters)
            ' The sample is taken verbatim as the eighth part, which holds because EscapeMetadata
            ' removed pipes when writing.
            field.SampleValue = parts(7)
        Next

        If Not designerFound Then Throw New IO.InvalidDataException("Designer metadata was not found.")
    End Sub

    Private Function FindField(ByVal key As String) As PmsZebraDesignerField
        For Each field In designerFields
            If String.Equals(field.Key, key, StringComparison.OrdinalIgnoreCase) Then Return field
        Next
        Return Nothing
    End Function

    Private Shared Function ReadInteger(ByVal value As String, ByVal fallback As Integer) As Integer
        Dim parsed As Integer
        ' Negative numbers are clamped to 0, so -5 becomes 0, while abc keeps the fallback.
        Return If(Int32.TryParse(value, parsed), Math.Max(0, parsed), fallback)
    End Function

    Private Shared Function EscapeZplField(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        ' Caret and tilde begin ZPL commands, and a line break would split a command across lines
        ' and shift every PmsLine, so each becomes a space.
        Return value.Replace("^", " ").Replace("~", " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    Private Shared Function EscapeMetadata(ByVal value As String) As String
        If value Is Nothing Then Return String.Empty
        ' Also replaces the pipe because it separates metadata parts; a sample like A|B would
        ' otherwise add a ninth part and lose its tail on reload.
        Return EscapeZplField(value).Replace("|", " ")
    End Function

    Private Shared Function ResolveTemplatePath(ByVal templateFile As String) As String
        If IO.Path.IsPathRooted(templateFile) Then
            ' A path rooted only by a leading backslash, the form CreateResult stores, is appended
            ' to the startup folder; drive-qualified paths are used unchanged and relative ones
            ' are combined with the startup folder.
            Return If(templateFile.StartsWith("\"), Application.StartupPath & templateFile, templateFile)
        End If
        Return IO.Path.Combine(Application.StartupPath, templateFile)
    End Function

    ''' <summary>
    ''' DataPropertyName binds the column to the designerFields property of that name; Field and PMS
    ''' line are the read-only columns.
    ''' </summary>
    Private Sub AddFieldColumn(ByVal column As DataGridViewColumn, ByVal propertyName As String, ByVal heading As String, ByVal width As Integer, Optional ByVal [readOnly] As Boolean = False)
        column.DataPropertyName = propertyName
        column.HeaderText = heading
        column.Width = width
        column.ReadOnly = [readOnly]
        fieldGrid.Columns.Add(column)
    End Sub

    ''' <summary>
    ''' Minimum and Maximum are set before Value because NumericUpDown rejects a value outside its
    ''' current range, and the default maximum of 100 is below the starting sizes.
    ''' </summary>
    Private Shared Sub ConfigureNumber(ByVal control As NumericUpDown, ByVal left As Integer, ByVal top As Integer, ByVal width As Integer, ByVal minimum As Integer, ByVal maximum As Integer, ByVal value As Integer)
        control.Location = New Point(left, top)
        control.Size = New Size(width, 24)
        control.Minimum = minimum
        control.Maximum = maximum
        control.Value = value
    End Sub

    Private Shared Sub AddTopLabel(ByVal parent As Control, ByVal text As String, ByVal left As Integer, ByVal top As Integer)
        parent.Controls.Add(New Label() With {.Text = text, .AutoSize = True, .Location = New Point(left, top), .ForeColor = Color.DimGray})
    End Sub
End Class
