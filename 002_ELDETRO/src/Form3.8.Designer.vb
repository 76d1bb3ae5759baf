Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()

        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form3))
        Text57.Location = New System.Drawing.Point(68, 34)
        Text57.MaxLength = 14
        Text57.Name = "Text57"
        Text57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text57.Size = New System.Drawing.Size(38, 22)
        Text57.TabIndex = 20
        ToolTip1.SetToolTip(Text57, "Cash Discount Master To Follow In Every Product. ")
        Text37.AcceptsReturn = True
        Text37.BackColor = System.Drawing.SystemColors.Window
        Text37.Cursor = System.Windows.Forms.Cursors.IBeam
        Text37.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text37.ForeColor = System.Drawing.SystemColors.WindowText
        Text37.Location = New System.Drawing.Point(581, 11)
        Text37.MaxLength = 80
        Text37.Name = "Text37"
        Text37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text37.Size = New System.Drawing.Size(168, 22)
        Text37.TabIndex = 18
        ToolTip1.SetToolTip(Text37, "1.Remarks To Print On The Invoice Or To Display In Various Report." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press [F2, Ctrl+F2,Alt+F2 & Ins" &
                "ert to use Remarks Master].")
        Combo9.BackColor = System.Drawing.SystemColors.Window
        Combo9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Combo9.ForeColor = System.Drawing.SystemColors.WindowText
        Combo9.Location = New System.Drawing.Point(235, 10)
        Combo9.MaxLength = 6
        Combo9.Name = "Combo9"
        Combo9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Combo9.Size = New System.Drawing.Size(93, 24)
        Combo9.TabIndex = 16
        ToolTip1.SetToolTip(Combo9, "What Type Of Invoice i. e. Cash / Credit")
        Command5.BackColor = System.Drawing.Color.Lime
        Command5.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Command5.Font = New System.Drawing.Font("Webdings", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Command5.Location = New System.Drawing.Point(67, 10)
        Command5.Name = "Command5"
        Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Command5.Size = New System.Drawing.Size(24, 23)
        Command5.TabIndex = 1
        Command5.TabStop = False
        Command5.Text = "2"
        ToolTip1.SetToolTip(Command5, "To Add New Series Click Here")
        Command5.UseVisualStyleBackColor = False
        Text707.AcceptsReturn = True
        Text707.BackColor = System.Drawing.SystemColors.Window
        Text707.Cursor = System.Windows.Forms.Cursors.IBeam
        Text707.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text707.ForeColor = System.Drawing.SystemColors.WindowText
        Text707.Location = New System.Drawing.Point(530, 10)
        Text707.MaxLength = 20
        Text707.Name = "Text707"
        Text707.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text707.Size = New System.Drawing.Size(43, 20)
        Text707.TabIndex = 164
        Text707.TabStop = False
        ToolTip1.SetToolTip(Text707, "Book No.")
        Text707.Visible = False
        Combo17.BackColor = System.Drawing.SystemColors.Window
        Combo17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Combo17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Combo17.ForeColor = System.Drawing.SystemColors.WindowText
        Combo17.Location = New System.Drawing.Point(3, 10)
        Combo17.Name = "Combo17"
        Combo17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Combo17.Size = New System.Drawing.Size(67, 24)
        Combo17.TabIndex = 0
        ToolTip1.SetToolTip(Combo17, "Select Series" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "-----------------------------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press INSERT To Create New Bill Series.")
        Text5.AcceptsReturn = True
        Text5.BackColor = System.Drawing.SystemColors.Window
        Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Text5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Text5.Location = New System.Drawing.Point(123, 10)
        Text5.MaxLength = 20
        Text5.Name = "Text5"
        Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text5.Size = New System.Drawing.Size(81, 20)
        Text5.TabIndex = 2
        ToolTip1.SetToolTip(Text5, "1.Invoice No. Should Not Be Duplicate." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "2.Press F2 For all Saved Data. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "3.Press Up & D" &
                "own Arrow for Previuos & Next. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "4.Press Pg Up & Pg Dn for Skip 10 Records. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "5.Press Ctrl+D for Payment Deta" &
                "il.")
        Text6.AllowPromptAsInput = False
        Text6.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text6.Location = New System.Drawing.Point(245, 10)
        Text6.Mask = "##/##/####"
        Text6.Name = "Text6"
        Text6.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Text6.Size = New System.Drawing.Size(97, 22)
        Text6.TabIndex = 3
        ToolTip1.SetToolTip(Text6, "Invoice Date (DD/MM/YYYY)")
        Text56.AcceptsReturn = True
        Text56.BackColor = System.Drawing.SystemColors.Window
        Text56.Cursor = System.Windows.Forms.Cursors.IBeam
        Text56.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text56.ForeColor = System.Drawing.SystemColors.WindowText
        Text56.Location = New System.Drawing.Point(533, 4)
        Text56.MaxLength = 10
        Text56.Name = "Text56"
        Text56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text56.Size = New System.Drawing.Size(75, 20)
        Text56.TabIndex = 5
        ToolTip1.SetToolTip(Text56, "Sno")
        Text56.Visible = False
        txtTime.AllowPromptAsInput = False
        txtTime.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtTime.Location = New System.Drawing.Point(381, 10)
        txtTime.Name = "txtTime"
        txtTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        txtTime.Size = New System.Drawing.Size(110, 22)
        txtTime.TabIndex = 4
        txtTime.TabStop = False
        ToolTip1.SetToolTip(txtTime, "Enter Invoice Time [MM:HH AM/PM]")
        Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Label4.Location = New System.Drawing.Point(91, 11)
        Label4.Name = "Label4"
        Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label4.Size = New System.Drawing.Size(31, 18)
        Label4.TabIndex = 111
        Label4.Text = "No."
        ToolTip1.SetToolTip(Label4, "Distribution Invoice No.")
        Button1.BackColor = System.Drawing.Color.Lime
        Button1.CausesValidation = False
        Button1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Button1.FlatAppearance.BorderSize = 0
        Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Button1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Button1.ForeColor = System.Drawing.SystemColors.ControlText
        Button1.Location = New System.Drawing.Point(898, 510)
        Button1.Name = "Button1"
        Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Button1.Size = New System.Drawing.Size(10, 10)
        Button1.TabIndex = 344
        Button1.Text = "&Reject"
        ToolTip1.SetToolTip(Button1, "Close To Invoice Without Accepting Alteration.")
        Button1.UseVisualStyleBackColor = False
        Button1.Visible = False
        _LabelShow_28.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_28.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_28.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_28, CType(28, Short))
        _LabelShow_28.Location = New System.Drawing.Point(437, 342)
        _LabelShow_28.Name = "_LabelShow_28"
        _LabelShow_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_28.Size = New System.Drawing.Size(95, 18)
        _LabelShow_28.TabIndex = 285
        _LabelShow_28.Text = "Less % For Excise Disc"
        _LabelShow_28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(_LabelShow_28, "Less % For Excise Disc")
        _LabelShow_28.Visible = False
        Label35.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label35.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Label35.ForeColor = System.Drawing.Color.DarkRed
        Label35.Location = New System.Drawing.Point(259, -5)
        Label35.Name = "Label35"
        Label35.Size = New System.Drawing.Size(20, 21)
        Label35.TabIndex = 267
        Label35.Text = "û"
        Label35.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(Label35, "Click Here To Close Top Invoice List.")
        Label37.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label37.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label37.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Label37.ForeColor = System.Drawing.Color.DarkRed
        Label37.Location = New System.Drawing.Point(320, -5)
        Label37.Name = "Label37"
        Label37.Size = New System.Drawing.Size(19, 22)
        Label37.TabIndex = 268
        Label37.Text = "û"
        Label37.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(Label37, "Click Here To Close  Most Frequent Product List.")
        lblMfpCommunityUpload.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lblMfpCommunityUpload.BackColor = System.Drawing.Color.Transparent
        lblMfpCommunityUpload.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        lblMfpCommunityUpload.Location = New System.Drawing.Point(301, 0)
        lblMfpCommunityUpload.Name = "lblMfpCommunityUpload"
        lblMfpCommunityUpload.Size = New System.Drawing.Size(16, 16)
        lblMfpCommunityUpload.TabIndex = 270
        lblMfpCommunityUpload.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(lblMfpCommunityUpload, "Community upload")
        lblMfpWhatsapp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        lblMfpWhatsapp.BackColor = System.Drawing.Color.LightGray
        lblMfpWhatsapp.BackgroundImage = Global.ELDETRO.My.Resources.Resources.Whatsapp
        lblMfpWhatsapp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        lblMfpWhatsapp.Location = New System.Drawing.Point(283, 0)
        lblMfpWhatsapp.Name = "lblMfpWhatsapp"
        lblMfpWhatsapp.Size = New System.Drawing.Size(16, 16)
        lblMfpWhatsapp.TabIndex = 271
        lblMfpWhatsapp.Tag = "0"
        lblMfpWhatsapp.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(lblMfpWhatsapp, "WhatsApp send disabled")
        Label41.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Label41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label41.Font = New System.Drawing.Font("Wingdings", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Label41.ForeColor = System.Drawing.Color.DarkRed
        Label41.Location = New System.Drawing.Point(254, -5)
        Label41.Name = "Label41"
        Label41.Size = New System.Drawing.Size(19, 23)
        Label41.TabIndex = 269
        Label41.Text = "û"
        Label41.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        ToolTip1.SetToolTip(Label41, "Click Here To Close  Similar Product List.")
        Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label11.Dock = System.Windows.Forms.DockStyle.Top
        Label11.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label11.Location = New System.Drawing.Point(0, 0)
        Label11.Name = "Label11"
        Label11.Size = New System.Drawing.Size(284, 16)
        Label11.TabIndex = 0
        Label11.Text = "        TOP INVOICE LIST   (Ctrl+Shift+K)"
        Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(Label11, resources.GetString("Label11.ToolTip"))
        Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label12.Dock = System.Windows.Forms.DockStyle.Top
        Label12.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label12.Location = New System.Drawing.Point(0, 0)
        Label12.Name = "Label12"
        Label12.Size = New System.Drawing.Size(343, 16)
        Label12.TabIndex = 0
        Label12.Text = "        MOST FREQUENT PRODUCT LIST   (Ctrl+Shift+L)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(Label12, resources.GetString("Label12.ToolTip"))
        Label27.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label27.Dock = System.Windows.Forms.DockStyle.Top
        Label27.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label27.Location = New System.Drawing.Point(0, 0)
        Label27.Name = "Label27"
        Label27.Size = New System.Drawing.Size(278, 16)
        Label27.TabIndex = 0
        Label27.Text = "        SIMILAR PRODUCT LIST   (Ctrl+Shift+J)" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ToolTip1.SetToolTip(Label27, resources.GetString("Label27.ToolTip"))
        Text55.AcceptsReturn = True
        Text55.BackColor = System.Drawing.SystemColors.Window
        Text55.Cursor = System.Windows.Forms.Cursors.IBeam
        Text55.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text55.ForeColor = System.Drawing.SystemColors.WindowText
        Text55.Location = New System.Drawing.Point(685, 271)
        Text55.MaxLength = 0
        Text55.Name = "Text55"
        Text55.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text55.Size = New System.Drawing.Size(64, 21)
        Text55.TabIndex = 79
        Text55.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Text55, resources.GetString("Text55.ToolTip"))
        Text8.AcceptsReturn = True
        Text8.BackColor = System.Drawing.SystemColors.Window
        Text8.Cursor = System.Windows.Forms.Cursors.IBeam
        Text8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text8.ForeColor = System.Drawing.SystemColors.WindowText
        Text8.Location = New System.Drawing.Point(473, 87)
        Text8.MaxLength = 11
        Text8.Name = "Text8"
        Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text8.Size = New System.Drawing.Size(84, 22)
        Text8.TabIndex = 31
        Text8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(Text8, resources.GetString("Text8.ToolTip"))
        TextPrd.AcceptsReturn = True
        TextPrd.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextPrd.Cursor = System.Windows.Forms.Cursors.IBeam
        TextPrd.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextPrd.ForeColor = System.Drawing.SystemColors.WindowText
        TextPrd.Location = New System.Drawing.Point(2, 87)
        TextPrd.MaxLength = 100
        TextPrd.Name = "TextPrd"
        TextPrd.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextPrd.Size = New System.Drawing.Size(301, 22)
        TextPrd.TabIndex = 25
        ToolTip1.SetToolTip(TextPrd, resources.GetString("TextPrd.ToolTip"))
        txtBatchToPrint2.AcceptsReturn = True
        txtBatchToPrint2.BackColor = System.Drawing.SystemColors.Window
        txtBatchToPrint2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtBatchToPrint2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtBatchToPrint2.ForeColor = System.Drawing.SystemColors.WindowText
        txtBatchToPrint2.Location = New System.Drawing.Point(128, 245)
        txtBatchToPrint2.MaxLength = 20
        txtBatchToPrint2.Name = "txtBatchToPrint2"
        txtBatchToPrint2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtBatchToPrint2.Size = New System.Drawing.Size(46, 22)
        txtBatchToPrint2.TabIndex = 38
        ToolTip1.SetToolTip(txtBatchToPrint2, "Here user can enter Second 'Batch To Print' to show while printing the invoice!" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please note that, It dose not effect ot" &
                "her calculation.")
        TextParty.AcceptsReturn = True
        TextParty.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        TextParty.Cursor = System.Windows.Forms.Cursors.IBeam
        TextParty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        TextParty.ForeColor = System.Drawing.SystemColors.WindowText
        TextParty.Location = New System.Drawing.Point(4, 13)
        TextParty.MaxLength = 100
        TextParty.Name = "TextParty"
        TextParty.RightToLeft = System.Windows.Forms.RightToLeft.No
        TextParty.Size = New System.Drawing.Size(338, 22)
        TextParty.TabIndex = 6
        ToolTip1.SetToolTip(TextParty, resources.GetString("TextParty.ToolTip"))
        txtStripBoxLocation.AcceptsReturn = True
        txtStripBoxLocation.BackColor = System.Drawing.SystemColors.Window
        txtStripBoxLocation.Cursor = System.Windows.Forms.Cursors.IBeam
        txtStripBoxLocation.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtStripBoxLocation.ForeColor = System.Drawing.SystemColors.WindowText
        txtStripBoxLocation.Location = New System.Drawing.Point(553, -106)
        txtStripBoxLocation.MaxLength = 14
        txtStripBoxLocation.Name = "txtStripBoxLocation"
        txtStripBoxLocation.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtStripBoxLocation.Size = New System.Drawing.Size(19, 21)
        txtStripBoxLocation.TabIndex = 3902
        txtStripBoxLocation.TabStop = False
        txtStripBoxLocation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        ToolTip1.SetToolTip(txtStripBoxLocation, "In Trade Rate Calculation (Actual Rate)")
        txtStripBoxLocation.Visible = False
        Text23.AcceptsReturn = True
        Text23.BackColor = System.Drawing.SystemColors.Window
        Text23.Cursor = System.Windows.Forms.Cursors.IBeam
        Text23.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text23.ForeColor = System.Drawing.SystemColors.WindowText
        Text23.Location = New System.Drawing.Point(557, 88)
        Text23.MaxLength = 11
        Text23.Name = "Text23"
        Text23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text23.Size = New System.Drawing.Size(80, 22)
        Text23.TabIndex = 32
        Text23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        ToolTip1.SetToolTip(Text23, resources.GetString("Text23.ToolTip"))
        txtExpPrint.AllowPromptAsInput = False
        txtExpPrint.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Bold)
        txtExpPrint.Location = New System.Drawing.Point(240, 244)
        txtExpPrint.Mask = "##/####"
        txtExpPrint.Name = "txtExpPrint"
        txtExpPrint.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        txtExpPrint.Size = New System.Drawing.Size(73, 22)
        txtExpPrint.TabIndex = 39
        ToolTip1.SetToolTip(txtExpPrint, "Exp. Print" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "---------------------" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Please Press Ctrl+Alt+C, To Enable / Disable Cursor Stop, ")
        txtDiscCode.AcceptsReturn = True
        txtDiscCode.BackColor = System.Drawing.SystemColors.Window
        txtDiscCode.Cursor = System.Windows.Forms.Cursors.IBeam
        txtDiscCode.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtDiscCode.ForeColor = System.Drawing.SystemColors.WindowText
        txtDiscCode.Location = New System.Drawing.Point(4, 41)
        txtDiscCode.MaxLength = 1
        txtDiscCode.Name = "txtDiscCode"
        txtDiscCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtDiscCode.Size = New System.Drawing.Size(20, 21)
        txtDiscCode.TabIndex = 9
        txtDiscCode.TabStop = False
        ToolTip1.SetToolTip(txtDiscCode, resources.GetString("txtDiscCode.ToolTip"))
        Textprddetail.Location = New System.Drawing.Point(6, 13)
        Textprddetail.MaxLength = 327670
        Textprddetail.Multiline = True
        Textprddetail.Name = "Textprddetail"
        Textprddetail.Size = New System.Drawing.Size(200, 42)
        Textprddetail.TabIndex = 0
        ToolTip1.SetToolTip(Textprddetail, "For Use More than 200 characters then enable parameter 'ProductDetailDes200CharPlus' value = 1." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " For Print More t" &
                "han 200 character then in RPT Drag 'ProductDetailDescription'. Column" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " ")
        Label51.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Label51.Dock = System.Windows.Forms.DockStyle.Top
        Label51.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label51.Location = New System.Drawing.Point(0, 0)
        Label51.Name = "Label51"
        Label51.Size = New System.Drawing.Size(284, 16)
        Label51.TabIndex = 0
        Label51.Text = "Sale Invoice Tax Classfication"
        ToolTip1.SetToolTip(Label51, "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        btnViewCurrencyBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(21, Byte), Integer), CType(CType(101, Byte), Integer), CType(CType(192, Byte), Integer))
        btnViewCurrencyBox.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(13, Byte), Integer), CType(CType(71, Byte), Integer), CType(CType(161, Byte), Integer))
        btnViewCurrencyBox.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(25, Byte), Integer), CType(CType(118, Byte), Integer), CType(CType(210, Byte), Integer))
        btnViewCurrencyBox.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        btnViewCurrencyBox.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        btnViewCurrencyBox.ForeColor = System.Drawing.Color.White
        btnViewCurrencyBox.Location = New System.Drawing.Point(235, 1)
        btnViewCurrencyBox.Name = "btnViewCurrencyBox"
        btnViewCurrencyBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        btnViewCurrencyBox.Size = New System.Drawing.Size(68, 52)
        btnViewCurrencyBox.TabIndex = 299
        btnViewCurrencyBox.Text = "₹ Currency" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Box"
        ToolTip1.SetToolTip(btnViewCurrencyBox, "View Currency Box Details")
        btnViewCurrencyBox.UseVisualStyleBackColor = False
        BtnSearchText2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        BtnSearchText2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        BtnSearchText2.Image = Global.ELDETRO.My.Resources.Resources.search_icon_blue
        BtnSearchText2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        BtnSearchText2.Location = New System.Drawing.Point(147, 39)
        BtnSearchText2.Name = "BtnSearchText2"
        BtnSearchText2.Size = New System.Drawing.Size(62, 22)
        BtnSearchText2.TabIndex = 306
        BtnSearchText2.TabStop = False
        BtnSearchText2.Text = "Search"
        BtnSearchText2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        BtnSearchText2.UseVisualStyleBackColor = True
        FLX3.DataSource = Nothing
        FLX3.Location = New System.Drawing.Point(917, 649)
        FLX3.Name = "FLX3"
        FLX3.OcxState = CType(resources.GetObject("FLX3.OcxState"), System.Windows.Forms.AxHost.State)
        FLX3.Size = New System.Drawing.Size(82, 32)
        FLX3.TabIndex = 268
        FLX3.Visible = False
        Text17.AcceptsReturn = True
        Text17.BackColor = System.Drawing.SystemColors.Window
        Text17.Cursor = System.Windows.Forms.Cursors.IBeam
        Text17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text17.ForeColor = System.Drawing.SystemColors.WindowText
        Text17.Location = New System.Drawing.Point(193, 293)
        Text17.MaxLength = 0
        Text17.Name = "Text17"
        Text17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text17.Size = New System.Drawing.Size(94, 22)
        Text17.TabIndex = 152
        Text17.TabStop = False
        Text16.AcceptsReturn = True
        Text16.BackColor = System.Drawing.SystemColors.Window
        Text16.Cursor = System.Windows.Forms.Cursors.IBeam
        Text16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text16.ForeColor = System.Drawing.SystemColors.WindowText
        Text16.Location = New System.Drawing.Point(117, 293)
        Text16.MaxLength = 0
        Text16.Name = "Text16"
        Text16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text16.Size = New System.Drawing.Size(75, 22)
        Text16.TabIndex = 150
        Text16.TabStop = False
        _txtDiscCommon_7.AcceptsReturn = True
        _txtDiscCommon_7.AccessibleDescription = "Calculation on AFTER ALL."
        _txtDiscCommon_7.BackColor = System.Drawing.SystemColors.Window
        _txtDiscCommon_7.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtDiscCommon_7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtDiscCommon_7.ForeColor = System.Drawing.SystemColors.WindowText
        txtDiscCommon.SetIndex(_txtDiscCommon_7, CType(7, Short))
        _txtDiscCommon_7.Location = New System.Drawing.Point(175, 70)
        _txtDiscCommon_7.MaxLength = 30
        _txtDiscCommon_7.Name = "_txtDiscCommon_7"
        _txtDiscCommon_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtDiscCommon_7.Size = New System.Drawing.Size(51, 22)
        _txtDiscCommon_7.TabIndex = 8
        _txtDiscCommon_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        _txtDiscCommon_6.AcceptsReturn = True
        _txtDiscCommon_6.AccessibleDescription = "Calculation on AFTER ALL."
        _txtDiscCommon_6.BackColor = System.Drawing.SystemColors.Window
        _txtDiscCommon_6.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtDiscCommon_6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtDiscCommon_6.ForeColor = System.Drawing.SystemColors.WindowText
        txtDiscCommon.SetIndex(_txtDiscCommon_6, CType(6, Short))
        _txtDiscCommon_6.Location = New System.Drawing.Point(123, 70)
        _txtDiscCommon_6.MaxLength = 30
        _txtDiscCommon_6.Name = "_txtDiscCommon_6"
        _txtDiscCommon_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtDiscCommon_6.Size = New System.Drawing.Size(51, 22)
        _txtDiscCommon_6.TabIndex = 6
        _txtDiscCommon_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        _txtDiscCommon_5.AcceptsReturn = True
        _txtDiscCommon_5.AccessibleDescription = "Calculation on AFTER ALL."
        _txtDiscCommon_5.BackColor = System.Drawing.SystemColors.Window
        _txtDiscCommon_5.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtDiscCommon_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtDiscCommon_5.ForeColor = System.Drawing.SystemColors.WindowText
        txtDiscCommon.SetIndex(_txtDiscCommon_5, CType(5, Short))
        _txtDiscCommon_5.Location = New System.Drawing.Point(74, 70)
        _txtDiscCommon_5.MaxLength = 30
        _txtDiscCommon_5.Name = "_txtDiscCommon_5"
        _txtDiscCommon_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtDiscCommon_5.Size = New System.Drawing.Size(48, 22)
        _txtDiscCommon_5.TabIndex = 4
        _txtDiscCommon_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        _txtDiscCommon_4.AcceptsReturn = True
        _txtDiscCommon_4.AccessibleDescription = "Calculation on BASE RATE"
        _txtDiscCommon_4.BackColor = System.Drawing.SystemColors.Window
        _txtDiscCommon_4.Cursor = System.Windows.Forms.Cursors.IBeam
        _txtDiscCommon_4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _txtDiscCommon_4.ForeColor = System.Drawing.SystemColors.WindowText
        txtDiscCommon.SetIndex(_txtDiscCommon_4, CType(4, Short))
        _txtDiscCommon_4.Location = New System.Drawing.Point(23, 70)
        _txtDiscCommon_4.MaxLength = 30
        _txtDiscCommon_4.Name = "_txtDiscCommon_4"
        _txtDiscCommon_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        _txtDiscCommon_4.Size = New System.Drawing.Size(49, 22)
        _txtDiscCommon_4.TabIndex = 2
        _txtDiscCommon_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        _Frame1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        _Frame1_3.Controls.Add(_LabelShow_40)
        _Frame1_3.Controls.Add(txtDiscCode)
        _Frame1_3.Controls.Add(_txtDiscCommon_0)
        _Frame1_3.Controls.Add(_Frame1_2)
        _Frame1_3.Controls.Add(_txtDiscCommon_1)
        _Frame1_3.Controls.Add(_txtDiscCommon_7)
        _Frame1_3.Controls.Add(_txtDiscCommon_2)
        _Frame1_3.Controls.Add(_txtDiscCommon_6)
        _Frame1_3.Controls.Add(_txtDiscCommon_3)
        _Frame1_3.Controls.Add(_txtDiscCommon_5)
        _Frame1_3.Controls.Add(_LabelShow_41)
        _Frame1_3.Controls.Add(_txtDiscCommon_4)
        _Frame1_3.Controls.Add(_LabelShow_42)
        _Frame1_3.Controls.Add(_LabelShow_48)
        _Frame1_3.Controls.Add(_LabelShow_43)
        _Frame1_3.Controls.Add(_LabelShow_47)
        _Frame1_3.Controls.Add(_LabelShow_46)
        _Frame1_3.Controls.Add(_LabelShow_45)
        Frame1.SetIndex(_Frame1_3, CType(3, Short))
        _Frame1_3.Location = New System.Drawing.Point(669, 62)
        _Frame1_3.Name = "_Frame1_3"
        _Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Frame1_3.Size = New System.Drawing.Size(228, 95)
        _Frame1_3.TabIndex = 4
        _Frame1_3.TabStop = False
        _Frame1_3.Visible = False
        _LabelShow_40.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_40.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_40.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_40, CType(40, Short))
        _LabelShow_40.Location = New System.Drawing.Point(22, 12)
        _LabelShow_40.Name = "_LabelShow_40"
        _LabelShow_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_40.Size = New System.Drawing.Size(45, 14)
        _LabelShow_40.TabIndex = 0
        _LabelShow_40.Text = "Conv-1"
        _Frame1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        _Frame1_2.Controls.Add(_LabelShow_44)
        Frame1.SetIndex(_Frame1_2, CType(2, Short))
        _Frame1_2.Location = New System.Drawing.Point(221, 9)
        _Frame1_2.Name = "_Frame1_2"
        _Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        _Frame1_2.Size = New System.Drawing.Size(10, 10)
        _Frame1_2.TabIndex = 0
        _Frame1_2.TabStop = False
        _Frame1_2.Visible = False
        _LabelShow_41.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_41.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_41.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_41, CType(41, Short))
        _LabelShow_41.Location = New System.Drawing.Point(71, 11)
        _LabelShow_41.Name = "_LabelShow_41"
        _LabelShow_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_41.Size = New System.Drawing.Size(48, 14)
        _LabelShow_41.TabIndex = 0
        _LabelShow_41.Text = "Conv-2"
        _LabelShow_42.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_42.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_42.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_42, CType(42, Short))
        _LabelShow_42.Location = New System.Drawing.Point(123, 12)
        _LabelShow_42.Name = "_LabelShow_42"
        _LabelShow_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_42.Size = New System.Drawing.Size(45, 14)
        _LabelShow_42.TabIndex = 0
        _LabelShow_42.Text = "Conv-3"
        _LabelShow_48.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_48.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_48.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_48, CType(48, Short))
        _LabelShow_48.Location = New System.Drawing.Point(175, 51)
        _LabelShow_48.Name = "_LabelShow_48"
        _LabelShow_48.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_48.Size = New System.Drawing.Size(48, 18)
        _LabelShow_48.TabIndex = 0
        _LabelShow_48.Text = "Disc4%"
        _LabelShow_43.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_43.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_43.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_43, CType(43, Short))
        _LabelShow_43.Location = New System.Drawing.Point(172, 12)
        _LabelShow_43.Name = "_LabelShow_43"
        _LabelShow_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_43.Size = New System.Drawing.Size(52, 14)
        _LabelShow_43.TabIndex = 0
        _LabelShow_43.Text = "Conv-4"
        _LabelShow_47.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_47.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_47.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_47, CType(47, Short))
        _LabelShow_47.Location = New System.Drawing.Point(124, 50)
        _LabelShow_47.Name = "_LabelShow_47"
        _LabelShow_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_47.Size = New System.Drawing.Size(49, 19)
        _LabelShow_47.TabIndex = 0
        _LabelShow_47.Text = "Disc3%"
        _LabelShow_46.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_46.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_46.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_46, CType(46, Short))
        _LabelShow_46.Location = New System.Drawing.Point(74, 51)
        _LabelShow_46.Name = "_LabelShow_46"
        _LabelShow_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_46.Size = New System.Drawing.Size(48, 19)
        _LabelShow_46.TabIndex = 0
        _LabelShow_46.Text = "Disc2%"
        _LabelShow_45.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_45.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_45.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_45, CType(45, Short))
        _LabelShow_45.Location = New System.Drawing.Point(24, 52)
        _LabelShow_45.Name = "_LabelShow_45"
        _LabelShow_45.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_45.Size = New System.Drawing.Size(48, 19)
        _LabelShow_45.TabIndex = 0
        _LabelShow_45.Text = "Disc1%"
        Frame7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Frame7.Controls.Add(_Command22_2)
        Frame7.Controls.Add(_Command22_1)
        Frame7.Controls.Add(txtEditText)
        Frame7.Controls.Add(TextOrd)
        Frame7.Location = New System.Drawing.Point(801, -8)
        Frame7.Name = "Frame7"
        Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame7.Size = New System.Drawing.Size(107, 51)
        Frame7.TabIndex = 0
        Frame7.TabStop = False
        Frame7.Visible = False
        txtEditText.AcceptsReturn = True
        txtEditText.BackColor = System.Drawing.SystemColors.Window
        txtEditText.Cursor = System.Windows.Forms.Cursors.IBeam
        txtEditText.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtEditText.ForeColor = System.Drawing.SystemColors.WindowText
        txtEditText.Location = New System.Drawing.Point(66, 13)
        txtEditText.MaxLength = 0
        txtEditText.Name = "txtEditText"
        txtEditText.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtEditText.Size = New System.Drawing.Size(39, 20)
        txtEditText.TabIndex = 299
        txtEditText.Visible = False
        Frame4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Frame4.Controls.Add(Panel1)
        Frame4.Controls.Add(Label2)
        Frame4.Controls.Add(Text78)
        Frame4.Controls.Add(txtPcode)
        Frame4.Controls.Add(_txtDiscCommon_16)
        Frame4.Controls.Add(Text3)
        Frame4.Controls.Add(cbShift)
        Frame4.Controls.Add(_txtCommon_4)
        Frame4.Controls.Add(chSendSMS)
        Frame4.Controls.Add(txtMobileNo)
        Frame4.Controls.Add(btn_biometric)
        Frame4.Controls.Add(_Command22_0)
        Frame4.Controls.Add(Text99)
        Frame4.Controls.Add(TextParty)
        Frame4.Controls.Add(Text2)
        Frame4.Controls.Add(BtnSearchText2)
        Frame4.Controls.Add(_txtCommon_5)
        Frame4.Controls.Add(_LabelShow_36)
        Frame4.Controls.Add(_LabelShow_35)
        Frame4.Controls.Add(_LabelShow_34)
        Frame4.Controls.Add(_LabelShow_33)
        Frame4.Controls.Add(_LabelShow_32)
        Frame4.Controls.Add(Label43)
        Frame4.Controls.Add(Label65)
        Frame4.Controls.Add(Label42)
        Frame4.Location = New System.Drawing.Point(4, 26)
        Frame4.Name = "Frame4"
        Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Frame4.Size = New System.Drawing.Size(905, 88)
        Frame4.TabIndex = 1
        Frame4.TabStop = False
        Panel1.Controls.Add(PmsUCPatient1)
        Panel1.Location = New System.Drawing.Point(3, 62)
        Panel1.Name = "Panel1"
        Panel1.Size = New System.Drawing.Size(533, 23)
        Panel1.TabIndex = 344
        PmsUCPatient1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        PmsUCPatient1.Location = New System.Drawing.Point(3, 0)
        PmsUCPatient1.Name = "PmsUCPatient1"
        PmsUCPatient1.Size = New System.Drawing.Size(528, 21)
        PmsUCPatient1.TabIndex = 10
        PmsUCPatient1.Visible = False
        Label2.AutoSize = True
        Label2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label2.Location = New System.Drawing.Point(11, -2)
        Label2.Name = "Label2"
        Label2.Size = New System.Drawing.Size(105, 15)
        Label2.TabIndex = 343
        Label2.Text = "Party Information"
        Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Text78.AcceptsReturn = True
        Text78.BackColor = System.Drawing.SystemColors.Window
        Text78.Cursor = System.Windows.Forms.Cursors.IBeam
        Text78.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text78.ForeColor = System.Drawing.SystemColors.WindowText
        Text78.Location = New System.Drawing.Point(221, 0)
        Text78.MaxLength = 0
        Text78.Name = "Text78"
        Text78.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text78.Size = New System.Drawing.Size(56, 20)
        Text78.TabIndex = 0
        Text78.TabStop = False
        Text78.Text = " "
        Text78.Visible = False
        txtPcode.Location = New System.Drawing.Point(11, 16)
        txtPcode.Name = "txtPcode"
        txtPcode.Size = New System.Drawing.Size(11, 20)
        txtPcode.TabIndex = 342
        txtPcode.Visible = False
        txtMobileNo.AcceptsReturn = True
        txtMobileNo.BackColor = System.Drawing.SystemColors.Window
        txtMobileNo.Cursor = System.Windows.Forms.Cursors.IBeam
        txtMobileNo.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtMobileNo.ForeColor = System.Drawing.SystemColors.WindowText
        txtMobileNo.Location = New System.Drawing.Point(209, 39)
        txtMobileNo.MaxLength = 50
        txtMobileNo.Name = "txtMobileNo"
        txtMobileNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtMobileNo.Size = New System.Drawing.Size(123, 21)
        txtMobileNo.TabIndex = 8
        txtMobileNo.TabStop = False
        btn_biometric.BackColor = System.Drawing.Color.White
        btn_biometric.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        btn_biometric.ForeColor = System.Drawing.SystemColors.ControlText
        btn_biometric.Image = CType(resources.GetObject("btn_biometric.Image"), System.Drawing.Image)
        btn_biometric.Location = New System.Drawing.Point(367, 14)
        btn_biometric.Name = "btn_biometric"
        btn_biometric.RightToLeft = System.Windows.Forms.RightToLeft.No
        btn_biometric.Size = New System.Drawing.Size(30, 22)
        btn_biometric.TabIndex = 12
        btn_biometric.TabStop = False
        btn_biometric.UseVisualStyleBackColor = False
        Text99.AcceptsReturn = True
        Text99.BackColor = System.Drawing.SystemColors.Window
        Text99.Cursor = System.Windows.Forms.Cursors.IBeam
        Text99.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Text99.ForeColor = System.Drawing.SystemColors.WindowText
        Text99.Location = New System.Drawing.Point(383, 0)
        Text99.MaxLength = 0
        Text99.Name = "Text99"
        Text99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Text99.Size = New System.Drawing.Size(86, 20)
        Text99.TabIndex = 169
        Text99.Visible = False
        _LabelShow_36.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_36.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_36.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_36, CType(36, Short))
        _LabelShow_36.Location = New System.Drawing.Point(675, 62)
        _LabelShow_36.Name = "_LabelShow_36"
        _LabelShow_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_36.Size = New System.Drawing.Size(150, 21)
        _LabelShow_36.TabIndex = 308
        _LabelShow_35.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_35.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_35.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_35, CType(35, Short))
        _LabelShow_35.Location = New System.Drawing.Point(599, 62)
        _LabelShow_35.Name = "_LabelShow_35"
        _LabelShow_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_35.Size = New System.Drawing.Size(76, 21)
        _LabelShow_35.TabIndex = 307
        _LabelShow_35.Text = " Inv Type  :"
        _LabelShow_34.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_34.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_34.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_34, CType(34, Short))
        _LabelShow_34.Location = New System.Drawing.Point(675, 39)
        _LabelShow_34.Name = "_LabelShow_34"
        _LabelShow_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_34.Size = New System.Drawing.Size(225, 21)
        _LabelShow_34.TabIndex = 306
        _LabelShow_33.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_33.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_33.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_33, CType(33, Short))
        _LabelShow_33.Location = New System.Drawing.Point(598, 39)
        _LabelShow_33.Name = "_LabelShow_33"
        _LabelShow_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_33.Size = New System.Drawing.Size(76, 21)
        _LabelShow_33.TabIndex = 305
        _LabelShow_33.Text = " Inv Status:"
        _LabelShow_32.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        _LabelShow_32.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        _LabelShow_32.ForeColor = System.Drawing.SystemColors.ControlText
        LabelShow.SetIndex(_LabelShow_32, CType(32, Short))
        _LabelShow_32.Location = New System.Drawing.Point(533, 16)
        _LabelShow_32.Name = "_LabelShow_32"
        _LabelShow_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        _LabelShow_32.Size = New System.Drawing.Size(50, 21)
        _LabelShow_32.TabIndex = 303
        _LabelShow_32.Text = "Gst No"
        txtRefundAmount.AcceptsReturn = True
        txtRefundAmount.BackColor = System.Drawing.SystemColors.Window
        txtRefundAmount.Cursor = System.Windows.Forms.Cursors.IBeam
        txtRefundAmount.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtRefundAmount.ForeColor = System.Drawing.SystemColors.WindowText
        txtRefundAmount.Location = New System.Drawing.Point(526, 516)
        txtRefundAmount.MaxLength = 0
        txtRefundAmount.Name = "txtRefundAmount"
        txtRefundAmount.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtRefundAmount.Size = New System.Drawing.Size(77, 20)
        txtRefundAmount.TabIndex = 264
        txtRefundAmount.TabStop = False
        txtRefundAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        asFrameF2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        asFrameF2.Controls.Add(asGridQtyF2)
        asFrameF2.Controls.Add(lblTitle)
        asFrameF2.Controls.Add(Label45)
        asFrameF2.Controls.Add(lblLogo)
        asFrameF2.Controls.Add(Shape2)
        asFrameF2.Location = New System.Drawing.Point(1065, 35)
        asFrameF2.Name = "asFrameF2"
        asFrameF2.RightToLeft = System.Windows.Forms.RightToLeft.No
        asFrameF2.Size = New System.Drawing.Size(435, 207)
        asFrameF2.TabIndex = 201
        asFrameF2.Text = "f"
        asFrameF2.Visible = False
        asGridQtyF2.DataSource = Nothing
        asGridQtyF2.Location = New System.Drawing.Point(3, 33)
        asGridQtyF2.Name = "asGridQtyF2"
        asGridQtyF2.OcxState = CType(resources.GetObject("asGridQtyF2.OcxState"), System.Windows.Forms.AxHost.State)
        asGridQtyF2.Size = New System.Drawing.Size(534, 115)
        asGridQtyF2.TabIndex = 202
        lblTitle.AutoSize = True
        lblTitle.BackColor = System.Drawing.Color.Transparent
        lblTitle.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblTitle.ForeColor = System.Drawing.Color.White
        lblTitle.Location = New System.Drawing.Point(42, 10)
        lblTitle.Name = "lblTitle"
        lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblTitle.Size = New System.Drawing.Size(256, 18)
        lblTitle.TabIndex = 205
        lblTitle.Text = "Last Transaction Details of Product"
        Label45.BackColor = System.Drawing.SystemColors.Control
        Label45.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label45.ForeColor = System.Drawing.SystemColors.ControlText
        Label45.Location = New System.Drawing.Point(17, 241)
        Label45.Name = "Label45"
        Label45.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label45.Size = New System.Drawing.Size(90, 15)
        Label45.TabIndex = 204
        Label45.Text = "Label1"
        lblLogo.BackColor = System.Drawing.SystemColors.Highlight
        lblLogo.Font = New System.Drawing.Font("Wingdings", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        lblLogo.ForeColor = System.Drawing.Color.Yellow
        lblLogo.Location = New System.Drawing.Point(9, 7)
        lblLogo.Name = "lblLogo"
        lblLogo.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblLogo.Size = New System.Drawing.Size(23, 21)
        lblLogo.TabIndex = 203
        lblLogo.Text = "R"
        Shape2.BackColor = System.Drawing.SystemColors.Highlight
        Shape2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Shape2.Location = New System.Drawing.Point(7, 6)
        Shape2.Name = "Shape2"
        Shape2.Size = New System.Drawing.Size(29, 23)
        Shape2.TabIndex = 206
        Picture1.BackColor = System.Drawing.SystemColors.Window
        Picture1.Controls.Add(lblPartyPendingInfo)
        Picture1.Location = New System.Drawing.Point(5, 455)
        Picture1.Name = "Picture1"
        Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Picture1.Size = New System.Drawing.Size(306, 20)
        Picture1.TabIndex = 197
        Picture1.TabStop = True
        Picture1.Visible = False
        lblPartyPendingInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        lblPartyPendingInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        lblPartyPendingInfo.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        lblPartyPendingInfo.ForeColor = System.Drawing.Color.Black
        lblPartyPendingInfo.Location = New System.Drawing.Point(1, 0)
        lblPartyPendingInfo.Name = "lblPartyPendingInfo"
        lblPartyPendingInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        lblPartyPendingInfo.Size = New System.Drawing.Size(304, 20)
        lblPartyPendingInfo.TabIndex = 198
    End Sub

End Class
