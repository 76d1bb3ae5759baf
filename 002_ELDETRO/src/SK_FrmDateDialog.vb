Option Strict Off
Option Explicit On

''' <summary>
''' Period dialog: from and to dates as dd/MM/yyyy (typed, or picked in the calendars). Ok or
''' Enter on the to date accepts; Cancel or Escape sets JK_Close (and AccessibleDescription
''' "1"). With CheckFinYearjk = 1 both dates must lie in the company's financial year. The
''' dates start from the last period used (pms.cdt1 / cdt2).
''' </summary>
Partial Public Class SK_FrmDateDialog
    Inherits System.Windows.Forms.Form

    Public JK_Close As Boolean
    Public CheckFinYearjk As Integer

    ' PMS Memory (PmsMemoryIntegration date-range memory).
    Friend PmsMemoryEnabled As Boolean
    Friend PmsMemoryId As String = String.Empty
    Friend PmsMemoryOpeningPath As String = String.Empty
    Friend PmsMemoryAppliedExplanation As String = String.Empty
    Friend PmsMemorySessionOpen As Boolean
    Friend PmsMemoryRemembered As Boolean
    Friend PmsMemoryAutoReplay As PmsMemoryAutoReplayController

    Private syncing As Boolean

    Private Sub SK_FrmDateDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        JK_Close = False
        AccessibleDescription = Nothing
        Dim fromDate As Date = If(pms.cdt1 = Date.MinValue, Today, pms.cdt1)
        Dim toDate As Date = If(pms.cdt2 = Date.MinValue OrElse pms.cdt2 < fromDate, Today, pms.cdt2)
        ShowDate(MaskedTextBox1, DateTimePicker1, fromDate)
        ShowDate(MaskedTextBox2, DateTimePicker2, toDate)
    End Sub

    Private Sub SK_FrmDateDialog_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        PmsMemoryIntegration.OpenDateDialog(Me)
        PmsMemoryIntegration.BeginDateDialogAutoReplay(Me)
        MaskedTextBox1.Focus()
        MaskedTextBox1.SelectAll()
    End Sub

    Private Sub ShowDate(ByVal box As MaskedTextBox, ByVal picker As DateTimePicker, ByVal value As Date)
        syncing = True
        box.Text = Format(value, "dd/MM/yyyy")
        If value >= picker.MinDate AndAlso value <= picker.MaxDate Then picker.Value = value
        syncing = False
    End Sub

    Private Sub DateTimePicker1_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker1.ValueChanged
        If Not syncing Then ShowDate(MaskedTextBox1, DateTimePicker1, DateTimePicker1.Value.Date)
    End Sub

    Private Sub DateTimePicker2_ValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles DateTimePicker2.ValueChanged
        If Not syncing Then ShowDate(MaskedTextBox2, DateTimePicker2, DateTimePicker2.Value.Date)
    End Sub

    Private Sub MaskedTextBox1_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MaskedTextBox1.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            If CheckDate(MaskedTextBox1, DateTimePicker1) Then
                MaskedTextBox2.Focus()
                MaskedTextBox2.SelectAll()
            End If
        End If
    End Sub

    Private Sub MaskedTextBox2_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MaskedTextBox2.KeyDown
        If e.KeyCode = Keys.Return Then
            e.Handled = True
            AcceptDates()
        End If
    End Sub

    Private Function CheckDate(ByVal box As MaskedTextBox, ByVal picker As DateTimePicker) As Boolean
        If Not IsDate(box.Text) Then
            MsgBox("Please Enter A Valid Date (dd/MM/yyyy)", MsgBoxStyle.Information)
            box.Focus()
            Return False
        End If
        ShowDate(box, picker, CDate(box.Text).Date)
        Return True
    End Function

    ''' <summary>Accepts the period when both dates are valid, in order and, if asked, in the financial year.</summary>
    Friend Sub AcceptDates()
        If Not CheckDate(MaskedTextBox1, DateTimePicker1) OrElse Not CheckDate(MaskedTextBox2, DateTimePicker2) Then Exit Sub
        Dim fromDate As Date = CDate(MaskedTextBox1.Text).Date
        Dim toDate As Date = CDate(MaskedTextBox2.Text).Date
        If toDate < fromDate Then
            MsgBox("To Date Can Not Be Before From Date", MsgBoxStyle.Information)
            MaskedTextBox2.Focus()
            Exit Sub
        End If
        If CheckFinYearjk = 1 AndAlso Not InFinancialYear(fromDate, toDate) Then Exit Sub
        JK_Close = False
        AccessibleDescription = Nothing
        PmsMemoryIntegration.RememberDateDialog(Me)
        DisposeAutoReplay()
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Function InFinancialYear(ByVal fromDate As Date, ByVal toDate As Date) As Boolean
        Try
            Dim rs As New ADODB.Recordset
            rs.Open("Select yearfrom, yearto From Company", pms.G_Con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
            If rs.EOF Then
                rs.Close()
                Return True
            End If
            Dim yearFrom As Date = CDate(rs.Fields("yearfrom").Value).Date
            Dim yearTo As Date = CDate(rs.Fields("yearto").Value).Date
            rs.Close()
            If fromDate < yearFrom OrElse toDate > yearTo Then
                MsgBox("Dates Must Be Within The Financial Year " & Format(yearFrom, "dd/MM/yyyy") & " To " & Format(yearTo, "dd/MM/yyyy"), MsgBoxStyle.Information)
                Return False
            End If
        Catch
        End Try
        Return True
    End Function

    Private Sub CancelDates()
        JK_Close = True
        AccessibleDescription = "1"
        DisposeAutoReplay()
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    Private Sub DisposeAutoReplay()
        If PmsMemoryAutoReplay Is Nothing Then Exit Sub
        Try
            PmsMemoryAutoReplay.Dispose()
        Catch
        End Try
        PmsMemoryAutoReplay = Nothing
    End Sub

    ''' <summary>Run by a PMS Memory green replay: accepts the restored period.</summary>
    Friend Sub PmsMemoryTryAutoComplete()
        If Me.Visible Then AcceptDates()
    End Sub

    Private Sub SK_FrmDateDialog_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            CancelDates()
        End If
    End Sub

    Private Sub SK_FrmDateDialog_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The window's X counts as Cancel.
        If e.CloseReason = CloseReason.UserClosing AndAlso Me.Visible AndAlso Me.DialogResult = DialogResult.None Then
            JK_Close = True
            AccessibleDescription = "1"
        End If
        DisposeAutoReplay()
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        AcceptDates()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        CancelDates()
    End Sub
End Class
