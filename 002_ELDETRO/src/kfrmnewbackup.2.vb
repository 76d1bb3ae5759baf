' Declares the controls, construction and disposal of a Windows Forms dialog built as a partial
' class. The constructor builds the control tree through InitializeComponent, which assigns the
' fields below. Dispose releases the components container before handing off to the base Form. Two
' plain fields hold dialog state: the requested cloud provider kind, which defaults to Google
' Drive, and a Friend flag that other code in the assembly can read or set.
Imports ELDETRO.CloudSync
Partial Friend Class kfrmnewbackup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent must run first, because the WithEvents fields stay Nothing until it
    ''' assigns them, and any handler that touched them earlier would fail.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose call, where Disposing is
        ' True. During finalization other managed objects may already be finalized, so only the
        ' base cleanup runs.
        If Disposing Then
            ' components can be Nothing when no component needed a container, so it is checked
            ' before use.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' Base Form disposal runs on both paths, so child controls and the window handle are still
        ' released.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Holds which LocalSyncProviderKind the dialog targets, so a caller that never sets it gets
    ''' GoogleDrive.
    ''' </summary>
    Private _requestedCloudProvider As LocalSyncProviderKind = LocalSyncProviderKind.GoogleDrive

    ''' <summary>
    ''' Friend access lets other types in the assembly check or set it, and it starts False for each
    ''' new form instance.
    ''' </summary>
    Friend isCopied As Boolean = False

    ''' <summary>
    ''' WithEvents lets methods declared with Handles on these fields receive control events, and
    ''' assigning a new control to a field moves those handlers to it.
    ''' </summary>
    Public WithEvents Image3 As System.Windows.Forms.PictureBox
    Public WithEvents Frame12 As System.Windows.Forms.GroupBox
    Public WithEvents TxtHiddenPath As System.Windows.Forms.TextBox
    Public WithEvents cmdCloudBackup As System.Windows.Forms.Button
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents txtAltpath As System.Windows.Forms.TextBox
    Public WithEvents Command10 As System.Windows.Forms.Button
    Public WithEvents Command9 As System.Windows.Forms.Button
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaveDefBAPath As System.Windows.Forms.CheckBox
    Public WithEvents ChkSaveBaOpt As System.Windows.Forms.CheckBox
    Public WithEvents Txt7 As System.Windows.Forms.TextBox
    Public WithEvents Txt6 As System.Windows.Forms.TextBox
    Public WithEvents Txt5 As System.Windows.Forms.TextBox
    Public WithEvents Opt7 As System.Windows.Forms.RadioButton
    Public WithEvents Opt6 As System.Windows.Forms.RadioButton
    Public WithEvents Opt5 As System.Windows.Forms.RadioButton
    Public WithEvents OptDefComp As System.Windows.Forms.RadioButton
    Public WithEvents optfullsubd As System.Windows.Forms.RadioButton
    Public WithEvents optdata As System.Windows.Forms.RadioButton
    Public WithEvents optfull As System.Windows.Forms.RadioButton
    Public WithEvents LblBAPMSPath As System.Windows.Forms.Label
    Public WithEvents LblBaPath As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents LblDefaultCompany As System.Windows.Forms.Label
    Public WithEvents lbldatas As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents txtcurrentpath As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Combo4 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' These grids are ActiveX controls wrapped through AxHost, so the underlying COM component
    ''' must be registered on the machine at runtime.
    ''' </summary>
    Public WithEvents MSHFlexGrid3 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents Option4 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Combo1 As System.Windows.Forms.ComboBox
    Public WithEvents txtmatchr As System.Windows.Forms.TextBox
    Public WithEvents Combo2 As System.Windows.Forms.ComboBox
    Public WithEvents ComMypath As System.Windows.Forms.ComboBox
    Public WithEvents MSHFlexGrid1 As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid
    Public WithEvents drive2 As System.Windows.Forms.ComboBox
    Public WithEvents Label22 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents lbltotalr As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label

End Class
