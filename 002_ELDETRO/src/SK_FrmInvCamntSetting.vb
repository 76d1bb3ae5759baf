' A dialog that edits one switch: whether the ShowCurrencyBox value in the Parameter table is
' non-zero. The constructor builds the controls in code and then loads the stored value into the
' checkbox. Save writes the value and refreshes two cached copies of the parameter data.
Imports System.Data.OleDb
Imports Microsoft.Office.Interop.Access

Public Class SK_FrmInvCamntSetting

    Private Const SHOW_CURRENCY_BOX_FIELD As String = "ShowCurrencyBox"
    Private Const CURRENCY_BOX_DISABLED As Integer = 0
    Private Const CURRENCY_BOX_SHOW_NOT_MANDATORY As Integer = 1

    ''' <summary>
    ''' The controls must be created before LoadSettingValues sets the checkbox.
    ''' </summary>
    Public Sub New()
        InitializeSettingForm()
        LoadSettingValues()
    End Sub

    ''' <summary>
    ''' Any positive stored value counts as enabled, for example 2. Zero, NULL, no row, or a read
    ''' error all give False.
    ''' </summary>
    Public Shared Function ReadCashTrayOpenEnabled() As Boolean
        Return ReadShowCurrencyBoxValue() > 0
    End Function

    Private Sub InitializeSettingForm()
        Dim settingGroup As New GroupBox()
        Dim saveButton As New Button()
        Dim closeButton As New Button()

        Text = "Payment Collection Settings"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MinimizeBox = False
        MaximizeBox = False
        ClientSize = New Size(360, 150)
        ShowInTaskbar = False

        settingGroup.Text = "Accept / Modify"
        settingGroup.Location = New Point(10, 10)
        settingGroup.Size = New Size(340, 80)

        chkCashTray = New CheckBox()
        chkCashTray.Text = "Accept / Modify: show payment collection"
        chkCashTray.Location = New Point(15, 32)
        chkCashTray.Size = New Size(300, 24)

        saveButton.Text = "&Save"
        saveButton.Location = New Point(175, 105)
        saveButton.Size = New Size(80, 30)
        AddHandler saveButton.Click, AddressOf btnSave_Click

        closeButton.Text = "&Close"
        closeButton.Location = New Point(265, 105)
        closeButton.Size = New Size(80, 30)
        ' Close carries the Cancel result, so it dismisses the dialog without saving.
        closeButton.DialogResult = DialogResult.Cancel

        settingGroup.Controls.Add(chkCashTray)
        Me.Controls.Add(settingGroup)
        Me.Controls.Add(saveButton)
        Me.Controls.Add(closeButton)
        AcceptButton = saveButton
        CancelButton = closeButton
    End Sub

    Private Sub LoadSettingValues()
        chkCashTray.Checked = ReadCashTrayOpenEnabled()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs)
        ' The checkbox maps only to 1 or 0, so a stored value such as 2 is replaced by 1 on save.
        If Not SaveShowCurrencyBoxValue(If(chkCashTray.Checked, 1, 0)) Then
            MessageBox.Show("Payment collection setting could not be saved.", "Payment Collection Settings", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Else
            Me.DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Opens the shared connection when it is closed and leaves it open afterwards. Any error jumps
    ''' to L0 and reads as 0.
    ''' </summary>
    Private Shared Function ReadShowCurrencyBoxValue() As Integer
        On Error GoTo L0
        Dim value As Object
        Using command As New OleDbCommand("Select Top 1 ShowCurrencyBox From Parameter", pms.G_OleCon)
            If pms.G_OleCon.State = ConnectionState.Closed Then
                pms.G_OleCon.Open()
            End If
            value = command.ExecuteScalar()
        End Using
        If value Is Nothing OrElse IsDBNull(value) Then
            Return 0
        End If
        ' Val reads a leading number from the text, so non-numeric content gives 0.
        Return CInt(Val(value.ToString()))
L0:
        Return 0
    End Function

    Private Shared Function SaveShowCurrencyBoxValue(value As Integer) As Boolean
        On Error GoTo L0
        ' The statement has no WHERE clause, so it sets every row of Parameter, while the read
        ' looks only at Top 1. OleDb binds the ? by position, not by the parameter name.
        Using command As New OleDbCommand("Update Parameter Set ShowCurrencyBox=?", pms.G_OleCon)
            If pms.G_OleCon.State = ConnectionState.Closed Then
                pms.G_OleCon.Open()
            End If
            command.Parameters.AddWithValue("@showcurrencybox", value)
            command.ExecuteNonQuery()
        End Using
        ' The two cache refreshes run after the update has committed. If either throws, the
        ' function still returns False even though the database already holds the new value.
        KbModCommonForAll.GetParameterDataTable(SHOW_CURRENCY_BOX_FIELD, True, 500)
        RefreshLegacyParameterRecordset()
        Return True
L0:
        Return False
    End Function

    ''' <summary>
    ''' Closes the old DAO recordset before reopening the parameter table, so later reads through it
    ''' see the updated value.
    ''' </summary>
    Private Shared Sub RefreshLegacyParameterRecordset()
        If pms.Mytable328 IsNot Nothing Then pms.Mytable328.Close()
        pms.Mytable328 = pms.Db.OpenRecordset("parameter", Dao.RecordsetTypeEnum.dbOpenTable)
    End Sub

End Class
