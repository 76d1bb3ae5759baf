Option Strict Off
Option Explicit On
Imports DateFormatDll
''' <summary>
''' Screen saver setting: on or off, the idle minutes, and which festival greetings it shows (by
''' date range, religion, state, priority). modScreenSaver does the work: getScreenSaverSetting
''' loads the stored setting (sSaverSetting) and AcceptScreenSaverSetting checks, stores and applies
''' it to the main window's timer.
''' </summary>
Partial Friend Class frmScreenSaverSetting
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub frmScreenSaverSetting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Call getScreenSaverSetting()
        ' The religions and states of the festival list, and ALL, are offered.
        For Each pair In New Object() {New Object() {txtReligion, "religion"}, New Object() {txtState, "state"}}
            Dim names As New AutoCompleteStringCollection
            names.Add("ALL")
            For Each r As DataRow In KbModCommonForAll.pmsFillDataTable("select distinct " & pair(1) & " from festival").Rows
                If r(0).ToString.Trim <> "" Then names.Add(r(0).ToString.Trim)
            Next
            Dim box As TextBox = pair(0)
            box.AutoCompleteCustomSource = names
            box.AutoCompleteSource = AutoCompleteSource.CustomSource
            box.AutoCompleteMode = AutoCompleteMode.SuggestAppend
        Next
        Call EnableFilters()
    End Sub

    Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If eventArgs.KeyCode = Keys.Escape Then Me.Close()
    End Sub

    Private Sub Text_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MaskEdBox1.KeyPress, MaskEdBox2.KeyPress, txtReligion.KeyPress, txtState.KeyPress, txtPriorityAll.KeyPress, chkDateWise.KeyPress, chkReligionWise.KeyPress, chkStateWise.KeyPress, chkPriority.KeyPress, optON.KeyPress, optOFF.KeyPress
        On Error Resume Next
        KeyF(eventArgs)
    End Sub

    ''' <summary>
    ''' Each filter's boxes are open only while its check box is ticked.
    ''' </summary>
    Private Sub EnableFilters()
        MaskEdBox1.Enabled = chkDateWise.Checked
        MaskEdBox2.Enabled = chkDateWise.Checked
        txtReligion.Enabled = chkReligionWise.Checked
        txtState.Enabled = chkStateWise.Checked
        txtPriorityAll.Enabled = chkPriority.Checked
    End Sub

    Private Sub Filter_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDateWise.CheckedChanged, chkReligionWise.CheckedChanged, chkStateWise.CheckedChanged, chkPriority.CheckedChanged
        EnableFilters()
    End Sub

    Private Sub txtMin1_ValueChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMin1.ValueChanged
        UpDown1.Text = txtMin1.Value
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Call AcceptScreenSaverSetting()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub
End Class
