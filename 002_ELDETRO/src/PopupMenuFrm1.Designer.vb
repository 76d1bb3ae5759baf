<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PopupMenuFrm1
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
	Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Friend WithEvents mnupopupmenu4Format As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuStopCursorOnBillSeries As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuStopCursorOnCashDiscount As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuStopCursorOnExtraAdjustment As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuStopCursorOnOtherAdj As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAllowOnlyPartyInPartyBox As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSaleCursorMovement As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuAutoShowDPackConverter As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuTOUTAutoShowDPackConverter As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuPACKAutoShowDPackConverter As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuShowUnadjustedCreditNote As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuDoNotShowExtraFields As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnu4Scheme As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnu4Purchase As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnu4NetRate As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents pmsexptoprint As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents pmsmfg As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents mnuSetFavourit As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents lblFormName As System.Windows.Forms.Label
	Friend WithEvents lblMethodName As System.Windows.Forms.Label
	Friend WithEvents lblSourceName As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
		Me.mnupopupmenu4Format = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStopCursorOnBillSeries = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStopCursorOnCashDiscount = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStopCursorOnExtraAdjustment = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuStopCursorOnOtherAdj = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAllowOnlyPartyInPartyBox = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSaleCursorMovement = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuAutoShowDPackConverter = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuTOUTAutoShowDPackConverter = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuPACKAutoShowDPackConverter = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuShowUnadjustedCreditNote = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuDoNotShowExtraFields = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu4Scheme = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu4Purchase = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnu4NetRate = New System.Windows.Forms.ToolStripMenuItem()
		Me.pmsexptoprint = New System.Windows.Forms.ToolStripMenuItem()
		Me.pmsmfg = New System.Windows.Forms.ToolStripMenuItem()
		Me.mnuSetFavourit = New System.Windows.Forms.ToolStripMenuItem()
		Me.lblFormName = New System.Windows.Forms.Label()
		Me.lblMethodName = New System.Windows.Forms.Label()
		Me.lblSourceName = New System.Windows.Forms.Label()
		Me.MainMenu1.SuspendLayout()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnupopupmenu4Format})
		Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
		Me.MainMenu1.Name = "MainMenu1"
		Me.MainMenu1.Size = New System.Drawing.Size(300, 24)
		'
		'mnupopupmenu4Format
		'
		Me.mnupopupmenu4Format.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStopCursorOnBillSeries, Me.mnuStopCursorOnCashDiscount, Me.mnuStopCursorOnExtraAdjustment, Me.mnuStopCursorOnOtherAdj, Me.mnuAllowOnlyPartyInPartyBox, Me.mnuSaleCursorMovement, Me.mnuAutoShowDPackConverter, Me.mnuTOUTAutoShowDPackConverter, Me.mnuPACKAutoShowDPackConverter, Me.mnuShowUnadjustedCreditNote, Me.mnuDoNotShowExtraFields, Me.mnu4Scheme, Me.mnu4Purchase, Me.mnu4NetRate, Me.pmsexptoprint, Me.pmsmfg, Me.mnuSetFavourit})
		Me.mnupopupmenu4Format.Name = "mnupopupmenu4Format"
		Me.mnupopupmenu4Format.Text = "Format"
		'
		'mnuStopCursorOnBillSeries
		'
		Me.mnuStopCursorOnBillSeries.Name = "mnuStopCursorOnBillSeries"
		Me.mnuStopCursorOnBillSeries.Text = "Stop Cursor On Bill Series"
		Me.mnuStopCursorOnBillSeries.CheckOnClick = True
		'
		'mnuStopCursorOnCashDiscount
		'
		Me.mnuStopCursorOnCashDiscount.Name = "mnuStopCursorOnCashDiscount"
		Me.mnuStopCursorOnCashDiscount.Text = "Stop Cursor On Cash Discount"
		Me.mnuStopCursorOnCashDiscount.CheckOnClick = True
		'
		'mnuStopCursorOnExtraAdjustment
		'
		Me.mnuStopCursorOnExtraAdjustment.Name = "mnuStopCursorOnExtraAdjustment"
		Me.mnuStopCursorOnExtraAdjustment.Text = "Stop Cursor On Extra Adjustment"
		Me.mnuStopCursorOnExtraAdjustment.CheckOnClick = True
		'
		'mnuStopCursorOnOtherAdj
		'
		Me.mnuStopCursorOnOtherAdj.Name = "mnuStopCursorOnOtherAdj"
		Me.mnuStopCursorOnOtherAdj.Text = "Stop Cursor On Other Adjustment"
		Me.mnuStopCursorOnOtherAdj.CheckOnClick = True
		'
		'mnuAllowOnlyPartyInPartyBox
		'
		Me.mnuAllowOnlyPartyInPartyBox.Name = "mnuAllowOnlyPartyInPartyBox"
		Me.mnuAllowOnlyPartyInPartyBox.Text = "Allow Only Party In Party Box"
		Me.mnuAllowOnlyPartyInPartyBox.CheckOnClick = True
		'
		'mnuSaleCursorMovement
		'
		Me.mnuSaleCursorMovement.Name = "mnuSaleCursorMovement"
		Me.mnuSaleCursorMovement.Text = "Sale Cursor Movement"
		'
		'mnuAutoShowDPackConverter
		'
		Me.mnuAutoShowDPackConverter.Name = "mnuAutoShowDPackConverter"
		Me.mnuAutoShowDPackConverter.Text = "Auto Show Packing Slip Converter"
		Me.mnuAutoShowDPackConverter.CheckOnClick = True
		'
		'mnuTOUTAutoShowDPackConverter
		'
		Me.mnuTOUTAutoShowDPackConverter.Name = "mnuTOUTAutoShowDPackConverter"
		Me.mnuTOUTAutoShowDPackConverter.Text = "Auto Show Packing Slip Converter"
		Me.mnuTOUTAutoShowDPackConverter.CheckOnClick = True
		'
		'mnuPACKAutoShowDPackConverter
		'
		Me.mnuPACKAutoShowDPackConverter.Name = "mnuPACKAutoShowDPackConverter"
		Me.mnuPACKAutoShowDPackConverter.Text = "Auto Show Packing Slip Converter"
		Me.mnuPACKAutoShowDPackConverter.CheckOnClick = True
		'
		'mnuShowUnadjustedCreditNote
		'
		Me.mnuShowUnadjustedCreditNote.Name = "mnuShowUnadjustedCreditNote"
		Me.mnuShowUnadjustedCreditNote.Text = "Show Unadjusted Credit Note"
		Me.mnuShowUnadjustedCreditNote.CheckOnClick = True
		'
		'mnuDoNotShowExtraFields
		'
		Me.mnuDoNotShowExtraFields.Name = "mnuDoNotShowExtraFields"
		Me.mnuDoNotShowExtraFields.Text = "Do Not Show Extra Fields"
		Me.mnuDoNotShowExtraFields.CheckOnClick = True
		'
		'mnu4Scheme
		'
		Me.mnu4Scheme.Name = "mnu4Scheme"
		Me.mnu4Scheme.Text = "Scheme"
		Me.mnu4Scheme.CheckOnClick = True
		'
		'mnu4Purchase
		'
		Me.mnu4Purchase.Name = "mnu4Purchase"
		Me.mnu4Purchase.Text = "Purchase Rate"
		Me.mnu4Purchase.CheckOnClick = True
		'
		'mnu4NetRate
		'
		Me.mnu4NetRate.Name = "mnu4NetRate"
		Me.mnu4NetRate.Text = "Net Rate"
		Me.mnu4NetRate.CheckOnClick = True
		'
		'pmsexptoprint
		'
		Me.pmsexptoprint.Name = "pmsexptoprint"
		Me.pmsexptoprint.Text = "Export To Print"
		Me.pmsexptoprint.CheckOnClick = True
		'
		'pmsmfg
		'
		Me.pmsmfg.Name = "pmsmfg"
		Me.pmsmfg.Text = "Manufacturer"
		Me.pmsmfg.CheckOnClick = True
		'
		'mnuSetFavourit
		'
		Me.mnuSetFavourit.Name = "mnuSetFavourit"
		Me.mnuSetFavourit.Text = "Set As Favourite"
		'
		'lblFormName
		'
		Me.lblFormName.Name = "lblFormName"
		Me.lblFormName.Visible = False
		'
		'lblMethodName
		'
		Me.lblMethodName.Name = "lblMethodName"
		Me.lblMethodName.Visible = False
		'
		'lblSourceName
		'
		Me.lblSourceName.Name = "lblSourceName"
		Me.lblSourceName.Visible = False
		'
		'PopupMenuFrm1
		'
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(300, 60)
		Me.Controls.Add(Me.MainMenu1)
		Me.Controls.Add(Me.lblFormName)
		Me.Controls.Add(Me.lblMethodName)
		Me.Controls.Add(Me.lblSourceName)
		Me.MainMenuStrip = Me.MainMenu1
		Me.Name = "PopupMenuFrm1"
		Me.ShowInTaskbar = False
		Me.Text = "PopupMenuFrm1"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
