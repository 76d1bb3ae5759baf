' Declares the controls, dialogs and state of a Windows Forms window made of tab pages, group
' boxes, a timer, a progress bar and a status label, plus shell32 and kernel32 entry points for an
' Explorer folder picker. Option Strict Off permits late binding and implicit narrowing
' conversions throughout the class.
Option Strict Off
Option Explicit On
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports ADODB

Imports PmsGstValidationDll.Validator
Imports DatenrV2

Imports System.Security.Cryptography
Imports System.Net.Http
Imports System.Net.Http.Headers


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class kfrmnewbackup
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Two parallel sets of common dialogs are declared, each with an open, save, font, colour and
	''' print dialog.
	''' </summary>
	Public CommonDialog2Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog2Save As System.Windows.Forms.SaveFileDialog
	Public CommonDialog2Font As System.Windows.Forms.FontDialog
	Public CommonDialog2Color As System.Windows.Forms.ColorDialog
	Public CommonDialog2Print As System.Windows.Forms.PrintDialog
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public CommonDialog1Save As System.Windows.Forms.SaveFileDialog
	Public CommonDialog1Font As System.Windows.Forms.FontDialog
	Public CommonDialog1Color As System.Windows.Forms.ColorDialog
	Public CommonDialog1Print As System.Windows.Forms.PrintDialog
    ''' <summary>
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and Friend
    ''' limits access to this assembly.
    ''' </summary>
    Friend WithEvents Frame2 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents MaskEdBox2 As System.Windows.Forms.MaskedTextBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Frame4 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Frame8 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Frame13 As System.Windows.Forms.GroupBox
    Friend WithEvents Picture8 As System.Windows.Forms.Panel
    Friend WithEvents Command12 As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Frame11 As System.Windows.Forms.GroupBox
    Friend WithEvents Picture7 As System.Windows.Forms.Panel
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Frame15 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame14 As System.Windows.Forms.GroupBox
    Friend WithEvents Frame10 As System.Windows.Forms.GroupBox
    Friend WithEvents Picture6 As System.Windows.Forms.Panel
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Frame7 As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblStatus As System.Windows.Forms.Label
#End Region

    ''' <summary>
    ''' Shared, so one reference is held for the whole program rather than one per form, and it is
    ''' Nothing until assigned.
    ''' </summary>
    Friend Shared ActiveInstance As kfrmnewbackup

    ''' <summary>
    ''' Booleans start False, so the page counts as not installed until code sets this flag.
    ''' </summary>
    Private _cloudDrivesPageInstalled As Boolean
    Private _cloudDrivesPage As TabPage
    Private _localSyncBackupControl As LocalSyncBackupControl
    Private _openCloudDrivesWhenShown As Boolean

	'API FUNCTIONS FOR BROWSING FOLDER OF EXPLORER
	Private Declare Function SHBrowseForFolder Lib "shell32" (ByRef lpbi As BrowseInfo) As Integer
	''' <summary>
	''' These Declare statements name no charset, so strings are marshalled as ANSI; lpBuffer must
	''' already hold at least MAX_PATH characters, because the call writes the path into it in
	''' place.
	''' </summary>
	Private Declare Function SHGetPathFromIDList Lib "shell32" (ByVal pidList As Integer, ByVal lpBuffer As String) As Integer
	''' <summary>
	''' lstrcatA appends lpString2 onto lpString1 in lpString1's own buffer, so that buffer must
	''' have room for both strings plus the terminator.
	''' </summary>
	Private Declare Function lstrcat Lib "kernel32" Alias "lstrcatA" (ByVal lpString1 As String, ByVal lpString2 As String) As Integer
	''' <summary>
	''' The Windows maximum path length, sized for path buffers.
	''' </summary>
	Private Const MAX_PATH As Short = 260
	''' <summary>
	''' The browse flags combine with Or: 1 Or 2 gives 3, which limits the picker to file system
	''' folders and keeps it from browsing below the network domain level.
	''' </summary>
	Private Const BIF_RETURNONLYFSDIRS As Short = 1
	Private Const BIF_DONTGOBELOWDOMAIN As Short = 2

	''' <summary>
	''' A class-level Dim makes these Private Integer fields, and they start at zero.
	''' </summary>
	Dim tdays As Integer
	Dim P_BC As Integer
	Dim P_FC As Integer

	''' <summary>
	''' Nothing until a Shell object is created and assigned.
	''' </summary>
	Dim shlShell As Shell32.Shell

	''' <summary>
	''' DateTime is a value type, so this is never Nothing and holds DateTime.MinValue until set.
	''' </summary>
	Public zipStartTime As DateTime

End Class
