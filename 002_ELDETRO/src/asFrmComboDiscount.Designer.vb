<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class asFrmComboDiscount
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents btnAccept As System.Windows.Forms.Button
	Public WithEvents btnReject As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents txtDay As System.Windows.Forms.TextBox
	Public WithEvents txtPlanNo As System.Windows.Forms.TextBox
	Public WithEvents cbActive As System.Windows.Forms.CheckBox
	Public WithEvents txtPlanName As System.Windows.Forms.TextBox
	Public WithEvents txtPartyName As System.Windows.Forms.TextBox
	Public WithEvents txtPartyCode As System.Windows.Forms.TextBox
	Public WithEvents Text61 As System.Windows.Forms.TextBox
	Public WithEvents Text7 As System.Windows.Forms.TextBox
	Public WithEvents Text9 As System.Windows.Forms.TextBox
	Public WithEvents Text10 As System.Windows.Forms.TextBox
	Public WithEvents Text11 As System.Windows.Forms.TextBox
	Public WithEvents Text12 As System.Windows.Forms.TextBox
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents txtFromDate As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtToDAte As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtFromTime As System.Windows.Forms.MaskedTextBox
	Public WithEvents txtToTime As System.Windows.Forms.MaskedTextBox
	Public WithEvents Label20 As System.Windows.Forms.Label
	Public WithEvents Label19 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents txtSecondaryProductCode As System.Windows.Forms.TextBox
	Public WithEvents txtPrimaryProductCode As System.Windows.Forms.TextBox
	Public WithEvents btnOK As System.Windows.Forms.Button
	Public WithEvents txtSQty As System.Windows.Forms.TextBox
	Public WithEvents txtSecondaryProduct As System.Windows.Forms.TextBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents txtPQty As System.Windows.Forms.TextBox
	Public WithEvents txtPrimaryProduct As System.Windows.Forms.TextBox
	Public WithEvents Command8 As System.Windows.Forms.Button
	Public WithEvents dg As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
	Public WithEvents lblSecondaryItemCount As System.Windows.Forms.Label
	Public WithEvents Label18 As System.Windows.Forms.Label
	Public WithEvents lblPrimaryItemCount As System.Windows.Forms.Label
	Public WithEvents Label17 As System.Windows.Forms.Label
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents Label15 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Frame5 As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(asFrmComboDiscount))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command4 = New System.Windows.Forms.Button
        Me.txtFromDate = New System.Windows.Forms.MaskedTextBox
        Me.txtToDAte = New System.Windows.Forms.MaskedTextBox
        Me.txtFromTime = New System.Windows.Forms.MaskedTextBox
        Me.txtToTime = New System.Windows.Forms.MaskedTextBox
        Me.btnAccept = New System.Windows.Forms.Button
        Me.btnReject = New System.Windows.Forms.Button
        Me.txtDay = New System.Windows.Forms.TextBox
        Me.txtPlanNo = New System.Windows.Forms.TextBox
        Me.cbActive = New System.Windows.Forms.CheckBox
        Me.txtPlanName = New System.Windows.Forms.TextBox
        Me.txtPartyName = New System.Windows.Forms.TextBox
        Me.Text61 = New System.Windows.Forms.TextBox
        Me.Text7 = New System.Windows.Forms.TextBox
        Me.Text9 = New System.Windows.Forms.TextBox
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.Text11 = New System.Windows.Forms.TextBox
        Me.Text12 = New System.Windows.Forms.TextBox
        Me.Command3 = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.txtSQty = New System.Windows.Forms.TextBox
        Me.txtSecondaryProduct = New System.Windows.Forms.TextBox
        Me.Command2 = New System.Windows.Forms.Button
        Me.txtPQty = New System.Windows.Forms.TextBox
        Me.txtPrimaryProduct = New System.Windows.Forms.TextBox
        Me.Command8 = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.txtPnoTemp = New System.Windows.Forms.TextBox
        Me.txtPartyCode = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me.txtSecondaryProductCode = New System.Windows.Forms.TextBox
        Me.txtPrimaryProductCode = New System.Windows.Forms.TextBox
        Me.dg = New AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
        Me.lblSecondaryItemCount = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.lblPrimaryItemCount = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbldgSearch = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Frame1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Combo Discount"
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.Color.Green
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(189, 456)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(121, 25)
        Me.Command4.TabIndex = 47
        Me.Command4.Text = "&Print"
        Me.ToolTip1.SetToolTip(Me.Command4, "Print Record Party Wise.")
        Me.Command4.UseVisualStyleBackColor = False
        '
        'txtFromDate
        '
        Me.txtFromDate.AllowPromptAsInput = False
        Me.txtFromDate.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFromDate.Location = New System.Drawing.Point(338, 28)
        Me.txtFromDate.Mask = "##/##/####"
        Me.txtFromDate.Name = "txtFromDate"
        Me.txtFromDate.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFromDate.Size = New System.Drawing.Size(92, 22)
        Me.txtFromDate.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.txtFromDate, "Invoice Date (DD/MM/YYYY)")
        '
        'txtToDAte
        '
        Me.txtToDAte.AllowPromptAsInput = False
        Me.txtToDAte.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToDAte.Location = New System.Drawing.Point(432, 28)
        Me.txtToDAte.Mask = "##/##/####"
        Me.txtToDAte.Name = "txtToDAte"
        Me.txtToDAte.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtToDAte.Size = New System.Drawing.Size(92, 22)
        Me.txtToDAte.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.txtToDAte, "Invoice Date (DD/MM/YYYY)")
        '
        'txtFromTime
        '
        Me.txtFromTime.AllowPromptAsInput = False
        Me.txtFromTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFromTime.Location = New System.Drawing.Point(526, 28)
        Me.txtFromTime.Mask = "##:## ??"
        Me.txtFromTime.Name = "txtFromTime"
        Me.txtFromTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtFromTime.Size = New System.Drawing.Size(92, 22)
        Me.txtFromTime.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.txtFromTime, "Invoice Time  (""hh:mm tt"").")
        '
        'txtToTime
        '
        Me.txtToTime.AllowPromptAsInput = False
        Me.txtToTime.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtToTime.Location = New System.Drawing.Point(619, 28)
        Me.txtToTime.Mask = "##:## ??"
        Me.txtToTime.Name = "txtToTime"
        Me.txtToTime.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtToTime.Size = New System.Drawing.Size(92, 22)
        Me.txtToTime.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.txtToTime, "Invoice Time  (""hh:mm tt"").")
        '
        'btnAccept
        '
        Me.btnAccept.BackColor = System.Drawing.Color.Lime
        Me.btnAccept.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnAccept.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAccept.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAccept.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAccept.Location = New System.Drawing.Point(303, 387)
        Me.btnAccept.Name = "btnAccept"
        Me.btnAccept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnAccept.Size = New System.Drawing.Size(113, 27)
        Me.btnAccept.TabIndex = 18
        Me.btnAccept.Text = "&Accept"
        Me.ToolTip1.SetToolTip(Me.btnAccept, "Click or Alt+A to Accept." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Click or Alt+M to Modify.")
        Me.btnAccept.UseVisualStyleBackColor = False
        '
        'btnReject
        '
        Me.btnReject.BackColor = System.Drawing.Color.Lime
        Me.btnReject.CausesValidation = False
        Me.btnReject.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnReject.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnReject.Font = New System.Drawing.Font("Arial", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnReject.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnReject.Location = New System.Drawing.Point(426, 387)
        Me.btnReject.Name = "btnReject"
        Me.btnReject.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnReject.Size = New System.Drawing.Size(113, 27)
        Me.btnReject.TabIndex = 19
        Me.btnReject.Text = "&Close"
        Me.ToolTip1.SetToolTip(Me.btnReject, "Click Or Alt+C To Close Form.")
        Me.btnReject.UseVisualStyleBackColor = False
        '
        'txtDay
        '
        Me.txtDay.AcceptsReturn = True
        Me.txtDay.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDay.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDay.Location = New System.Drawing.Point(308, 70)
        Me.txtDay.MaxLength = 0
        Me.txtDay.Name = "txtDay"
        Me.txtDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDay.Size = New System.Drawing.Size(218, 22)
        Me.txtDay.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.txtDay, "Press Enter or Double Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List fo" & _
                "r Selection of Day.")
        '
        'txtPlanNo
        '
        Me.txtPlanNo.AcceptsReturn = True
        Me.txtPlanNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtPlanNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPlanNo.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlanNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPlanNo.Location = New System.Drawing.Point(6, 28)
        Me.txtPlanNo.MaxLength = 0
        Me.txtPlanNo.Name = "txtPlanNo"
        Me.txtPlanNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPlanNo.Size = New System.Drawing.Size(77, 22)
        Me.txtPlanNo.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.txtPlanNo, "Press insert to new Plan code." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press F2 to show Pr" & _
                "evious Record." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Key up /Key down -to show Previous da" & _
                "ta.")
        '
        'cbActive
        '
        Me.cbActive.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cbActive.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbActive.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbActive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbActive.Location = New System.Drawing.Point(715, 28)
        Me.cbActive.Name = "cbActive"
        Me.cbActive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbActive.Size = New System.Drawing.Size(107, 20)
        Me.cbActive.TabIndex = 6
        Me.cbActive.Text = "Active Plan"
        Me.ToolTip1.SetToolTip(Me.cbActive, "Click or Press Space key to check/Uncheck")
        Me.cbActive.UseVisualStyleBackColor = False
        '
        'txtPlanName
        '
        Me.txtPlanName.AcceptsReturn = True
        Me.txtPlanName.BackColor = System.Drawing.Color.White
        Me.txtPlanName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPlanName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPlanName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPlanName.Location = New System.Drawing.Point(84, 28)
        Me.txtPlanName.MaxLength = 0
        Me.txtPlanName.Name = "txtPlanName"
        Me.txtPlanName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPlanName.Size = New System.Drawing.Size(253, 22)
        Me.txtPlanName.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.txtPlanName, "Enter Plan Name.")
        '
        'txtPartyName
        '
        Me.txtPartyName.AcceptsReturn = True
        Me.txtPartyName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPartyName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPartyName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartyName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPartyName.Location = New System.Drawing.Point(6, 70)
        Me.txtPartyName.MaxLength = 0
        Me.txtPartyName.Name = "txtPartyName"
        Me.txtPartyName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPartyName.Size = New System.Drawing.Size(280, 22)
        Me.txtPartyName.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.txtPartyName, "Press Enter or Double Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List fo" & _
                "r Selection of Party.")
        '
        'Text61
        '
        Me.Text61.AcceptsReturn = True
        Me.Text61.BackColor = System.Drawing.SystemColors.Window
        Me.Text61.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text61.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text61.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text61.Location = New System.Drawing.Point(527, 70)
        Me.Text61.MaxLength = 15
        Me.Text61.Name = "Text61"
        Me.Text61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text61.Size = New System.Drawing.Size(49, 22)
        Me.Text61.TabIndex = 26
        Me.Text61.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text61, "Enter To Qty.")
        Me.Text61.Visible = False
        '
        'Text7
        '
        Me.Text7.AcceptsReturn = True
        Me.Text7.BackColor = System.Drawing.SystemColors.Window
        Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text7.Location = New System.Drawing.Point(698, 70)
        Me.Text7.MaxLength = 0
        Me.Text7.Name = "Text7"
        Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text7.Size = New System.Drawing.Size(49, 22)
        Me.Text7.TabIndex = 25
        Me.Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text7, "Enter Rate .")
        Me.Text7.Visible = False
        '
        'Text9
        '
        Me.Text9.AcceptsReturn = True
        Me.Text9.BackColor = System.Drawing.SystemColors.Window
        Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text9.Location = New System.Drawing.Point(747, 70)
        Me.Text9.MaxLength = 0
        Me.Text9.Name = "Text9"
        Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text9.Size = New System.Drawing.Size(49, 22)
        Me.Text9.TabIndex = 24
        Me.Text9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text9, "Enter DisInPc")
        Me.Text9.Visible = False
        '
        'Text10
        '
        Me.Text10.AcceptsReturn = True
        Me.Text10.BackColor = System.Drawing.SystemColors.Window
        Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text10.Location = New System.Drawing.Point(797, 70)
        Me.Text10.MaxLength = 0
        Me.Text10.Name = "Text10"
        Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text10.Size = New System.Drawing.Size(49, 22)
        Me.Text10.TabIndex = 23
        Me.Text10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text10, "Enter Dis. Amt.")
        Me.Text10.Visible = False
        '
        'Text11
        '
        Me.Text11.AcceptsReturn = True
        Me.Text11.BackColor = System.Drawing.SystemColors.Window
        Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text11.Location = New System.Drawing.Point(577, 70)
        Me.Text11.MaxLength = 0
        Me.Text11.Name = "Text11"
        Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text11.Size = New System.Drawing.Size(62, 22)
        Me.Text11.TabIndex = 22
        Me.Text11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text11, "Enter From Amt.")
        Me.Text11.Visible = False
        '
        'Text12
        '
        Me.Text12.AcceptsReturn = True
        Me.Text12.BackColor = System.Drawing.SystemColors.Window
        Me.Text12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text12.Location = New System.Drawing.Point(640, 70)
        Me.Text12.MaxLength = 0
        Me.Text12.Name = "Text12"
        Me.Text12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text12.Size = New System.Drawing.Size(57, 22)
        Me.Text12.TabIndex = 21
        Me.Text12.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.ToolTip1.SetToolTip(Me.Text12, "Enter To amt.")
        Me.Text12.Visible = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.Color.Lime
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command3.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(287, 70)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(21, 22)
        Me.Command3.TabIndex = 9
        Me.Command3.TabStop = False
        Me.Command3.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command3, "Create New Party.")
        Me.Command3.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.Lime
        Me.btnOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOK.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnOK.Location = New System.Drawing.Point(791, 27)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnOK.Size = New System.Drawing.Size(60, 27)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "&Ok"
        Me.ToolTip1.SetToolTip(Me.btnOK, "Click or Alt+O to Add")
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'txtSQty
        '
        Me.txtSQty.AcceptsReturn = True
        Me.txtSQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtSQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSQty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSQty.Location = New System.Drawing.Point(672, 30)
        Me.txtSQty.MaxLength = 15
        Me.txtSQty.Name = "txtSQty"
        Me.txtSQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSQty.Size = New System.Drawing.Size(118, 22)
        Me.txtSQty.TabIndex = 15
        Me.txtSQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtSQty, "Enter Secondary Qty.")
        '
        'txtSecondaryProduct
        '
        Me.txtSecondaryProduct.AcceptsReturn = True
        Me.txtSecondaryProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtSecondaryProduct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSecondaryProduct.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecondaryProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSecondaryProduct.Location = New System.Drawing.Point(392, 30)
        Me.txtSecondaryProduct.MaxLength = 0
        Me.txtSecondaryProduct.Name = "txtSecondaryProduct"
        Me.txtSecondaryProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSecondaryProduct.Size = New System.Drawing.Size(259, 22)
        Me.txtSecondaryProduct.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.txtSecondaryProduct, "Press Enter or Double Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List fo" & _
                "r Selection of Secondary Product.")
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.Color.Lime
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command2.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(651, 30)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(20, 23)
        Me.Command2.TabIndex = 14
        Me.Command2.TabStop = False
        Me.Command2.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command2, "Create New Product.")
        Me.Command2.UseVisualStyleBackColor = False
        '
        'txtPQty
        '
        Me.txtPQty.AcceptsReturn = True
        Me.txtPQty.BackColor = System.Drawing.SystemColors.Window
        Me.txtPQty.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPQty.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPQty.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPQty.Location = New System.Drawing.Point(275, 30)
        Me.txtPQty.MaxLength = 15
        Me.txtPQty.Name = "txtPQty"
        Me.txtPQty.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPQty.Size = New System.Drawing.Size(116, 22)
        Me.txtPQty.TabIndex = 12
        Me.txtPQty.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.txtPQty, "Enter Primary Qty.")
        '
        'txtPrimaryProduct
        '
        Me.txtPrimaryProduct.AcceptsReturn = True
        Me.txtPrimaryProduct.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPrimaryProduct.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPrimaryProduct.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrimaryProduct.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPrimaryProduct.Location = New System.Drawing.Point(5, 29)
        Me.txtPrimaryProduct.MaxLength = 0
        Me.txtPrimaryProduct.Name = "txtPrimaryProduct"
        Me.txtPrimaryProduct.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPrimaryProduct.Size = New System.Drawing.Size(248, 22)
        Me.txtPrimaryProduct.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.txtPrimaryProduct, "Press Enter or Double Click " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "To List fo" & _
                "r Selection of Primary Product." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Press Ctrl+A Or F9 To Select " & _
                "Grid Detail." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Command8
        '
        Me.Command8.BackColor = System.Drawing.Color.Lime
        Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Command8.Font = New System.Drawing.Font("Webdings", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(2, Byte))
        Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command8.Location = New System.Drawing.Point(254, 29)
        Me.Command8.Name = "Command8"
        Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command8.Size = New System.Drawing.Size(20, 22)
        Me.Command8.TabIndex = 11
        Me.Command8.TabStop = False
        Me.Command8.Text = "2"
        Me.ToolTip1.SetToolTip(Me.Command8, "Create New Product.")
        Me.Command8.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame1.Controls.Add(Me.txtPnoTemp)
        Me.Frame1.Controls.Add(Me.txtDay)
        Me.Frame1.Controls.Add(Me.txtPlanNo)
        Me.Frame1.Controls.Add(Me.cbActive)
        Me.Frame1.Controls.Add(Me.txtPlanName)
        Me.Frame1.Controls.Add(Me.txtPartyName)
        Me.Frame1.Controls.Add(Me.txtPartyCode)
        Me.Frame1.Controls.Add(Me.Text61)
        Me.Frame1.Controls.Add(Me.Text7)
        Me.Frame1.Controls.Add(Me.Text9)
        Me.Frame1.Controls.Add(Me.Text10)
        Me.Frame1.Controls.Add(Me.Text11)
        Me.Frame1.Controls.Add(Me.Text12)
        Me.Frame1.Controls.Add(Me.Command3)
        Me.Frame1.Controls.Add(Me.txtFromDate)
        Me.Frame1.Controls.Add(Me.txtToDAte)
        Me.Frame1.Controls.Add(Me.txtFromTime)
        Me.Frame1.Controls.Add(Me.txtToTime)
        Me.Frame1.Controls.Add(Me.Label20)
        Me.Frame1.Controls.Add(Me.Label19)
        Me.Frame1.Controls.Add(Me.Label14)
        Me.Frame1.Controls.Add(Me.Label13)
        Me.Frame1.Controls.Add(Me.Label12)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Location = New System.Drawing.Point(3, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(852, 102)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'txtPnoTemp
        '
        Me.txtPnoTemp.Location = New System.Drawing.Point(48, 0)
        Me.txtPnoTemp.Name = "txtPnoTemp"
        Me.txtPnoTemp.Size = New System.Drawing.Size(28, 22)
        Me.txtPnoTemp.TabIndex = 48
        Me.txtPnoTemp.Visible = False
        '
        'txtPartyCode
        '
        Me.txtPartyCode.AcceptsReturn = True
        Me.txtPartyCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtPartyCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPartyCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPartyCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPartyCode.Location = New System.Drawing.Point(198, 52)
        Me.txtPartyCode.MaxLength = 0
        Me.txtPartyCode.Name = "txtPartyCode"
        Me.txtPartyCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPartyCode.Size = New System.Drawing.Size(81, 20)
        Me.txtPartyCode.TabIndex = 27
        Me.txtPartyCode.TabStop = False
        Me.txtPartyCode.Text = "Text3"
        Me.txtPartyCode.Visible = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(7, 11)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(69, 17)
        Me.Label20.TabIndex = 53
        Me.Label20.Text = "Plan Code"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(308, 54)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(72, 17)
        Me.Label19.TabIndex = 52
        Me.Label19.Text = "Day"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(622, 11)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(72, 17)
        Me.Label14.TabIndex = 42
        Me.Label14.Text = "To Time"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(527, 11)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(72, 17)
        Me.Label13.TabIndex = 41
        Me.Label13.Text = "From Time"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(434, 11)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(79, 17)
        Me.Label12.TabIndex = 40
        Me.Label12.Text = "To Date"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(338, 11)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(75, 17)
        Me.Label11.TabIndex = 37
        Me.Label11.Text = "From Date"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(103, 11)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(108, 17)
        Me.Label6.TabIndex = 36
        Me.Label6.Text = "Plan Name"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(7, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(105, 17)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Party Name"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(525, 52)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(48, 17)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "To Qty"
        Me.Label4.Visible = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(701, 52)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(37, 17)
        Me.Label5.TabIndex = 32
        Me.Label5.Text = "Rate"
        Me.Label5.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(742, 52)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(53, 17)
        Me.Label7.TabIndex = 31
        Me.Label7.Text = "DisInPc"
        Me.Label7.Visible = False
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(795, 52)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(53, 17)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "DisAmt"
        Me.Label8.Visible = False
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(639, 52)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(49, 17)
        Me.Label9.TabIndex = 29
        Me.Label9.Text = "To Amt"
        Me.Label9.Visible = False
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(575, 52)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(65, 17)
        Me.Label10.TabIndex = 28
        Me.Label10.Text = "From Amt"
        Me.Label10.Visible = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Frame5.Controls.Add(Me.txtSecondaryProductCode)
        Me.Frame5.Controls.Add(Me.txtPrimaryProductCode)
        Me.Frame5.Controls.Add(Me.btnOK)
        Me.Frame5.Controls.Add(Me.txtSQty)
        Me.Frame5.Controls.Add(Me.txtSecondaryProduct)
        Me.Frame5.Controls.Add(Me.Command2)
        Me.Frame5.Controls.Add(Me.txtPQty)
        Me.Frame5.Controls.Add(Me.txtPrimaryProduct)
        Me.Frame5.Controls.Add(Me.Command8)
        Me.Frame5.Controls.Add(Me.dg)
        Me.Frame5.Controls.Add(Me.lblSecondaryItemCount)
        Me.Frame5.Controls.Add(Me.Label18)
        Me.Frame5.Controls.Add(Me.lblPrimaryItemCount)
        Me.Frame5.Controls.Add(Me.Label17)
        Me.Frame5.Controls.Add(Me.Label16)
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.Controls.Add(Me.Label3)
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Location = New System.Drawing.Point(3, 102)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(858, 270)
        Me.Frame5.TabIndex = 1
        Me.Frame5.TabStop = False
        '
        'txtSecondaryProductCode
        '
        Me.txtSecondaryProductCode.AcceptsReturn = True
        Me.txtSecondaryProductCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtSecondaryProductCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSecondaryProductCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSecondaryProductCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSecondaryProductCode.Location = New System.Drawing.Point(593, 9)
        Me.txtSecondaryProductCode.MaxLength = 0
        Me.txtSecondaryProductCode.Name = "txtSecondaryProductCode"
        Me.txtSecondaryProductCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSecondaryProductCode.Size = New System.Drawing.Size(62, 20)
        Me.txtSecondaryProductCode.TabIndex = 38
        Me.txtSecondaryProductCode.TabStop = False
        Me.txtSecondaryProductCode.Text = "Text4"
        Me.txtSecondaryProductCode.Visible = False
        '
        'txtPrimaryProductCode
        '
        Me.txtPrimaryProductCode.AcceptsReturn = True
        Me.txtPrimaryProductCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtPrimaryProductCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPrimaryProductCode.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrimaryProductCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPrimaryProductCode.Location = New System.Drawing.Point(150, 6)
        Me.txtPrimaryProductCode.MaxLength = 0
        Me.txtPrimaryProductCode.Name = "txtPrimaryProductCode"
        Me.txtPrimaryProductCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPrimaryProductCode.Size = New System.Drawing.Size(62, 20)
        Me.txtPrimaryProductCode.TabIndex = 39
        Me.txtPrimaryProductCode.TabStop = False
        Me.txtPrimaryProductCode.Text = "Text4"
        Me.txtPrimaryProductCode.Visible = False
        '
        'dg
        '
        Me.dg.DataSource = Nothing
        Me.dg.Location = New System.Drawing.Point(6, 61)
        Me.dg.Name = "dg"
        Me.dg.OcxState = CType(resources.GetObject("dg.OcxState"), System.Windows.Forms.AxHost.State)
        Me.dg.Size = New System.Drawing.Size(846, 182)
        Me.dg.TabIndex = 17
        '
        'lblSecondaryItemCount
        '
        Me.lblSecondaryItemCount.BackColor = System.Drawing.Color.Transparent
        Me.lblSecondaryItemCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSecondaryItemCount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSecondaryItemCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSecondaryItemCount.Location = New System.Drawing.Point(495, 246)
        Me.lblSecondaryItemCount.Name = "lblSecondaryItemCount"
        Me.lblSecondaryItemCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSecondaryItemCount.Size = New System.Drawing.Size(126, 17)
        Me.lblSecondaryItemCount.TabIndex = 51
        Me.lblSecondaryItemCount.Text = "0"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(354, 246)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(144, 17)
        Me.Label18.TabIndex = 50
        Me.Label18.Text = "Secondary Item Count:"
        '
        'lblPrimaryItemCount
        '
        Me.lblPrimaryItemCount.BackColor = System.Drawing.Color.Transparent
        Me.lblPrimaryItemCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrimaryItemCount.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPrimaryItemCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrimaryItemCount.Location = New System.Drawing.Point(126, 246)
        Me.lblPrimaryItemCount.Name = "lblPrimaryItemCount"
        Me.lblPrimaryItemCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrimaryItemCount.Size = New System.Drawing.Size(126, 17)
        Me.lblPrimaryItemCount.TabIndex = 49
        Me.lblPrimaryItemCount.Text = "0"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(6, 246)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(126, 17)
        Me.Label17.TabIndex = 48
        Me.Label17.Text = "Primary Item Count:"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(675, 12)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(98, 17)
        Me.Label16.TabIndex = 46
        Me.Label16.Text = "Secondary Qty"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(398, 10)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(216, 17)
        Me.Label15.TabIndex = 45
        Me.Label15.Text = "Secondary (FREE) Product"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(291, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(80, 17)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Primary Qty"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(6, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(105, 17)
        Me.Label2.TabIndex = 43
        Me.Label2.Text = "Primary Product"
        '
        'lbldgSearch
        '
        Me.lbldgSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lbldgSearch.Location = New System.Drawing.Point(12, 393)
        Me.lbldgSearch.Name = "lbldgSearch"
        Me.lbldgSearch.Size = New System.Drawing.Size(141, 13)
        Me.lbldgSearch.TabIndex = 48
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(661, 387)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(53, 16)
        Me.Label22.TabIndex = 223
        Me.Label22.Text = "Label22"
        Me.Label22.Visible = False
        '
        'asFrmComboDiscount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(873, 424)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.lbldgSearch)
        Me.Controls.Add(Me.btnAccept)
        Me.Controls.Add(Me.btnReject)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frame5)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "asFrmComboDiscount"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Combo Discount"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        CType(Me.dg, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

	End Sub
    Friend WithEvents txtPnoTemp As System.Windows.Forms.TextBox
    Friend WithEvents lbldgSearch As System.Windows.Forms.Label
    Public WithEvents Label22 As System.Windows.Forms.Label
#End Region 
End Class
