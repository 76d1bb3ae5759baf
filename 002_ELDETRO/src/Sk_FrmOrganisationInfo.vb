' Declares the controls and form-level state for a Windows Forms form about organisation details,
' in a partial class whose other parts build and use them. Labels, frames, check boxes, a list box
' and picture boxes come first, followed by an ADODB connection, controls for an initial setup tab
' (administrator user name, password and confirmation, a demo data choice and download button, a
' status label) and flags for first-run setup. Option Strict Off lets other parts of the class use
' late binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On
Imports pmsClosing
Imports ADODB
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Sk_FrmOrganisationInfo
	Inherits System.Windows.Forms.Form

	'Required by the Visual Basic Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Because the controls are declared WithEvents, other parts of the class can attach handlers
	''' to them with Handles clauses; ToolTip1 is Public and not WithEvents, so it cannot be used
	''' that way.
	''' </summary>
	Friend WithEvents Text22 As System.Windows.Forms.TextBox
	Friend WithEvents Label23 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents Label17 As System.Windows.Forms.Label
	Friend WithEvents Label21 As System.Windows.Forms.Label
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents Label15 As System.Windows.Forms.Label
	Friend WithEvents Label16 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents Frame1 As System.Windows.Forms.GroupBox
	Friend WithEvents Check3 As System.Windows.Forms.CheckBox
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents Label11 As System.Windows.Forms.Label
	Friend WithEvents Label14 As System.Windows.Forms.Label
	Friend WithEvents Label13 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Frame3 As System.Windows.Forms.GroupBox
	Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
	Friend WithEvents Frame8 As System.Windows.Forms.Panel
	Friend WithEvents Label24 As System.Windows.Forms.Label
	Friend WithEvents Label25 As System.Windows.Forms.Label
	Friend WithEvents Label26 As System.Windows.Forms.Label
	Friend WithEvents Label27 As System.Windows.Forms.Label
	Friend WithEvents Label22 As System.Windows.Forms.Label
	Friend WithEvents Label72 As System.Windows.Forms.Label
	Friend WithEvents Label28 As System.Windows.Forms.Label
	Friend WithEvents Label30 As System.Windows.Forms.Label
	Friend WithEvents lblAggTrTJun As System.Windows.Forms.Label
	Friend WithEvents lblAggTrPreYear As System.Windows.Forms.Label
	Friend WithEvents Check1 As System.Windows.Forms.CheckBox
	Friend WithEvents ListData1 As System.Windows.Forms.ListBox
	Friend WithEvents Label32 As System.Windows.Forms.Label
	Friend WithEvents Label33 As System.Windows.Forms.Label
	Friend WithEvents Label34 As System.Windows.Forms.Label
	Friend WithEvents Label35 As System.Windows.Forms.Label
	Friend WithEvents Label45 As System.Windows.Forms.Label
	Friend WithEvents Label46 As System.Windows.Forms.Label
	Friend WithEvents Label48 As System.Windows.Forms.Label
	Friend WithEvents Label49 As System.Windows.Forms.Label
	Friend WithEvents Label37 As System.Windows.Forms.Label
	Friend WithEvents Label38 As System.Windows.Forms.Label
	Friend WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents Label40 As System.Windows.Forms.Label
	Friend WithEvents Label52 As System.Windows.Forms.Label
	Friend WithEvents Label53 As System.Windows.Forms.Label
	Friend WithEvents Label54 As System.Windows.Forms.Label
	Friend WithEvents Label55 As System.Windows.Forms.Label
	Friend WithEvents Label60 As System.Windows.Forms.Label
	Friend WithEvents Label61 As System.Windows.Forms.Label
	Friend WithEvents Label62 As System.Windows.Forms.Label
	Friend WithEvents Label63 As System.Windows.Forms.Label
	Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
	Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox

	''' <summary>
	''' A class-level Dim is Private, so this connection is reachable only inside the class, and it
	''' is Nothing until some code assigns it.
	''' </summary>
	Dim P_Con As Adodb.Connection
	''' <summary>
	''' These setup-tab controls are plain Dim fields, not WithEvents, so any event handlers for
	''' them must be attached with AddHandler.
	''' </summary>
	Dim _initialSetupTab As TabPage
	Dim _adminUserName As TextBox
	Dim _adminPassword As TextBox
	Dim _adminConfirmPassword As TextBox
	Dim _demoDataType As ComboBox
	Dim _demoDownloadButton As Button
	Dim _autoFillStatusLabel As Label
	''' <summary>
	''' These Boolean flags start as False, so until code sets them, location suggestion has not
	''' started, no initial administrator is required and the initial setup is not configured.
	''' </summary>
	Dim _locationSuggestionStarted As Boolean
	Dim _requireInitialAdministrator As Boolean
	Dim _initialSetupConfigured As Boolean
	Dim _pendingFirstRunSetup As FirstRunSetupData
	Dim _lastDemoSuggestedSector As String
	''' <summary>
	''' The pattern spans 15 characters: two digits, five letters, four digits, one letter, one
	''' digit from 1 to 9 or a letter, a literal Z and one letter or digit.
	''' </summary>
	Private Const GSTIN_REGEX As String = "[0-9]{2}[a-zA-Z]{5}[0-9]{4}[a-zA-Z]{1}[1-9A-Za-z]{1}[Z]{1}[0-9a-zA-Z]{1}"
	''' <summary>
	''' The 36 characters are ordered so that positions 0 to 9 hold the digits and positions 10 to
	''' 35 hold A to Z.
	''' </summary>
	Private Const CHECKSUM_CHARS As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

End Class
