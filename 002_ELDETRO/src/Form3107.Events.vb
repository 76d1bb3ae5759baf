Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3107
    ' The handlers below follow the same controls on the sibling screens Form3103/Form3105 (surplus, shortage)
    ' and Form3109 (release); SA_Prepare_PmsHold_Form is the hold screen's own preparation.

    Private Sub Form3107_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim tmpData() As DataRow
        On Error Resume Next
        Text21.Mask = If(UseDateInDMY = False, "##/####", "##/##/####")
        Me.Width = MDIForm1.Width
        Me.Height = MDIForm1.Height
        Me.Top = MDIForm1.Top
        Me.Left = MDIForm1.Left
        P_PrdCount = 0
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        MSHFlexGrid1.Visible = False : MSHFlexGrid2.Visible = False
        tmpData = GetParameter2DataTable("fieldname1='USECOMPOUNDUNIT'", False, 0, False)
        If tmpData.Length > 0 Then useMultiUnit = Val(tmpData(0).Item("FieldValue1").ToString)
        Call SA_Prepare_PmsHold_Form(Me)
        Call asResizeForm(Me, False, 0, 0)
    End Sub
    Private Sub Form3107_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
        On Error Resume Next
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub Form3107_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If eventArgs.Control = False And KeyCode = System.Windows.Forms.Keys.F1 Then GlobalHelpLauncher.ShowCurrentHelp(Me)
        If eventArgs.Alt = True And (KeyCode = System.Windows.Forms.Keys.R Or KeyCode = System.Windows.Forms.Keys.F3) Then
            Call Command3_Click(Command3, New System.EventArgs())
        End If
    End Sub
    Private Sub Form3107_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        On Error Resume Next
        If eventArgs.Shift = True And eventArgs.KeyCode = System.Windows.Forms.Keys.F5 Then
            Frame7.Visible = True
            Check1.Focus() : Frame2.Enabled = False : Frame5.Enabled = False
        End If
        Sk_RevalidateProdSelection(Me, TextPrd, Check8)
    End Sub
    Private Sub Form3107_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Call SK_CheckMultiStrSnoDAO(Text5, Text78, "invno", "", "hold", Db, Me.Handle.ToInt32.ToString)
        If drildownvar = True Then
            If upstackmodify = True Then
                checkUpLoadStack = UpLoadStack()
                upstackmodify = False
                chkvar = True
            Else
                DispStack = DispStack - 1
                Dim drildownfrm As Form
                drildownfrm = DispRecord(DispStack, 1)
                drildownfrm.BringToFront() : drildownfrm.WindowState = System.Windows.Forms.FormWindowState.Maximized : chkvar = True
            End If
        End If
    End Sub
    Private Sub DTPicker1_CloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker1.CloseUp
        On Error Resume Next
        Text6.Text = VB6.Format(DTPicker1.Value, "dd/MM/yyyy")
    End Sub

    ' Close: after confirmation the window closes (FormClosed releases the pending number).
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim title As String = Command3.Text.Trim
        If MsgBox(Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Close This Window.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
    End Sub
    ' Accept & Print: saves as Accept does, then prints the voucher through the print dialog.
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim invNo As String = Text5.Text
        Dim _logs As New List(Of PmsUtl.UserLogModel)
        If MsgBox("Are You Sure", vbYesNo + vbQuestion, "Entry for Another Invoice") <> vbYes Then Exit Sub
        If Command2.Text = "&Accept" Then pmsessgballHold.JK_AcceptAll(Text5.Text, "hold", Me.Handle.ToInt32)
        pms.upstackmodify = (Command2.Text = "&Modify")
        Call HoldAdd(Me, pmsFrmOtherInfohold, _logs)
        Call PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Stock Hold Entry", "Stock Hold Edit"), invNo, "HOLD", Val(Text14.Text), "", "", "", "", _logs, IIf(Command2.Text = "&Accept", 1, 2), pmsEssGbTranType.Hold)
        dorlelioShowPrintDialog("HOLD", "", "HOLD", invNo, "00", "", "", False)
        pmsFrmOtherInfohold.Close()
        pmsFrmOtherInfohold = New JK_FrmSaleOtherInfo
        If pms.Menu3107 <> 202 Then
            Call HoldClear(Me)
            Call HoldLoad(Me)
        End If
        AutoExport.dmCreateHoldXml(invNo)
    End Sub
    ' Delete: the shown hold is removed after confirmation, as Accept does in delete mode.
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim HoldNo As String = Text5.Text
        Dim usrLog As New List(Of PmsUtl.UserLogModel)()
        Dim msgstr1 As String = Command5.Text.Trim
        If MsgBox(Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
            If Command2.Text <> "&Accept" Then pmsessgballHold.JK_DeleteAll(Text5.Text, "hold", Me.Handle.ToInt32.ToString)
            Call HoldDelete(Me, usrLog)
            Call PmsUtl.WriteUserlog_Thread("Stock Hold Delete", HoldNo, "HOLD", Val(Text14.Text), "", "", "", "", usrLog, 3, pmsEssGbTranType.Hold)
            Call HoldClear(Me)
            Call HoldLoad(Me)
        End If
    End Sub
    ' Esc on the footer buttons goes back to the voucher number, as on the release screen.
    Private Sub CommandButton_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Command2.KeyDown, Command3.KeyDown, Command4.KeyDown, Command5.KeyDown
        On Error Resume Next
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Escape Then Text5.Focus()
    End Sub
    Private Sub CommandButton_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Command2.KeyPress, Command3.KeyPress, Command4.KeyPress, Command5.KeyPress
        On Error Resume Next
        If Asc(eventArgs.KeyChar) = 27 Then Text5.Focus()
    End Sub
    ' Close turns validation off first; Mono's Close validates every field regardless (Windows does not), so an
    ' empty box refused and the window stayed open.
    Public Overloads Overrides Function ValidateChildren() As Boolean
        Return AutoValidate = Windows.Forms.AutoValidate.Disable OrElse MyBase.ValidateChildren()
    End Function
End Class
