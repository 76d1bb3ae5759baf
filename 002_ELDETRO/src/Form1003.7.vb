' Checks and handles keys for the "to date" box of a date-range entry. Enter moves to the product
' field and Escape moves back to the group field. Ctrl+D fills the list boxes below with transfer
' data for the range from txtfdate to this box. Validation accepts a blank masked date. Otherwise
' the date must be valid, no earlier than txtfdate, and no later than three years after the
' financial year end in Mytable1000.
Imports System.Math
Imports pmscommonnet4V2.pms
Imports PmsUserRightsNet4v2.UserRight
Imports DateFormatDll
Imports System.Data.Odbc
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Class Form1003
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' These list boxes are passed as a group, with the quantity and free-item lists, to the Sk_
    ''' transfer routines called on Ctrl+D.
    ''' </summary>
    Public WithEvents List6 As System.Windows.Forms.ListBox
    Public WithEvents Text10 As System.Windows.Forms.TextBox
    Public WithEvents Text8 As System.Windows.Forms.TextBox
    Public WithEvents List5 As System.Windows.Forms.ListBox
    Public WithEvents List4 As System.Windows.Forms.ListBox
    Public WithEvents List3 As System.Windows.Forms.ListBox
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents List1 As System.Windows.Forms.ListBox

    ''' <summary>
    ''' Every key also goes to GetNMaster and Keyb after the Escape check.
    ''' </summary>
    Private Sub txttdate_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txttdate.KeyDown
        Dim x As Integer
        Dim y As MsgBoxStyle
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Txtgroup.Focus()
        Call GetNMaster(eventArgs.KeyCode, eventArgs, Me, txttdate)
        Call Keyb(eventArgs)
        ' Ctrl+D runs only while List1 is empty. Both branches read the range with CDate, and a
        ' positive return value is shown in Text8.
        If eventArgs.Control And eventArgs.KeyCode = System.Windows.Forms.Keys.D Then
            If List1.Items.Count = 0 Then
                y = MsgBox("Both TransferIn & TransferOut ", CType(MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, MsgBoxStyle))
                ' The style values 2+1+4 sum to 7, which MsgBox returns for No. So No runs the
                ' transfer-out lookup alone, while Yes runs the combined in/out lookup filtered by
                ' Combo3's text.
                If y = CType(MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel + MsgBoxStyle.YesNo, MsgBoxStyle) Then
                    x = Sk_TrOutProductInfo(CDate(txtfdate.Text), CDate(txttdate.Text), Text10, List1, List3, ListBox1, List5, List4, List6, List2, Lstqty1, Lstqty2, Lstproduct1free, Lstproduct2free)
                    If x > 0 Then
                        Text8.Text = x
                    End If
                Else
                    x = Sk_TrOutInProductInfo(CDate(txtfdate.Text), CDate(txttdate.Text), Combo3.Text, Text10, List1, List3, List5, List4, List6, List2, Lstqty1, Lstqty2, Lstproduct1free, Lstproduct2free, Nothing, "")
                    If x > 0 Then
                        Text8.Text = x
                    End If
                End If
            End If
        End If
        x = 0
        y = 0
    End Sub
    Private Sub txttdate_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txttdate.KeyPress
        On Error Resume Next
        ' Character 13 is Enter.
        If Asc(eventArgs.KeyChar) = 13 Then TextPrd.Focus()
    End Sub
    Private Sub txttdate_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txttdate.Leave
        On Error Resume Next
        txttdate.BackColor = System.Drawing.Color.White
    End Sub
    Private Sub txttdate_Validating(ByVal eventSender As Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txttdate.Validating
        Dim Cancel As Boolean
        Dim TD As Date
        On Error Resume Next
        If (Not IsDate(txttdate.Text)) Then
            ' A blank mask passes, but any other unreadable text cancels validation and keeps
            ' focus here.
            Cancel = IsMaskDateBlank(txttdate)
            If Not (Cancel) Then eventArgs.Cancel = True : txttdate.Focus()
        Else
            txttdate.Text = DateFormat(txttdate)
            ' The ordering check runs only when the from date is itself a valid date.
            If (IsDate(txtfdate.Text)) Then
                If CDate(txttdate.Text) < CDate(txtfdate.Text) Then
                    MsgBox("Please Enter The To Date Greater Than From Date")
                    eventArgs.Cancel = True
                End If
            End If
        End If
        TD = #12:00:00 AM#
        txttdate.Text = Sk_MaskDateConversion(txttdate.Text)
        If (Not txttdate.Text.Replace("/", "").Trim = "") Then
            ' For example, a yearto of 31 Mar 2024 sets the limit at 31 Mar 2027, and any later to
            ' date is rejected.
            TD = Convert.ToDateTime(Mytable1000.Fields("yearto").Value).AddYears(3)
            If CDate(txttdate.Text) > CDate(TD) Then
                MsgBox("               PLEASE !!!" & vbCr & "Date In Range Of Financial Year.")
                eventArgs.Cancel = True
                txttdate.Focus()
            End If
        End If
        eventArgs.Cancel = eventArgs.Cancel
        Cancel = False
    End Sub
End Class
