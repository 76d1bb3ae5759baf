Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class Form3109
    ' Close, Accept & Print and Delete follow the same buttons on the sibling screens Form3103/Form3105 (surplus,
    ' shortage), with the release routines Accept (Command2) uses.

    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        On Error Resume Next
        Dim title As String = Command3.Text.Trim
        If MsgBox(Space(4) + Mid(title, 2, title.Length) + " !!! " + Chr(13) + "Close This Window.", MsgBoxStyle.OkCancel + MsgBoxStyle.Question) = MsgBoxResult.Ok Then
            AutoValidate = Windows.Forms.AutoValidate.Disable
            Me.Close()
        End If
    End Sub
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        On Error Resume Next
        Dim invNo As String = Text5.Text
        Dim _logs As New List(Of PmsUtl.UserLogModel)
        If ReleaseCheck(Me) = 2 Then Exit Sub
        If MsgBox("Are You Sure", vbYesNo + vbQuestion, "Entry for Another Invoice") <> vbYes Then Exit Sub
        If Command2.Text = "&Accept" Then pmsessgballRelease.JK_AcceptAll(Text5.Text, "release", Me.Handle.ToInt32.ToString)
        pms.upstackmodify = (Command2.Text = "&Modify")
        Call ReleaseAdd(pmsFrmOtherInforelease, Me, _logs)
        Call PmsUtl.WriteUserlog_Thread(IIf(Command2.Text = "&Accept", "Stock Release Entry", "Stock Release Edit"), invNo, "RELEASE", Val(Text14.Text), "", "", "", "", _logs, IIf(Command2.Text = "&Accept", 1, 2), 31201)
        dorlelioShowPrintDialog("RELEASE", "", "RELEASE", invNo, "00", "", "", False)
        pmsFrmOtherInforelease.Close()
        pmsFrmOtherInforelease = New JK_FrmSaleOtherInfo
        If pms.Menu3109 = 202 Then
            Text5.Text = invNo
            Call Text5_TextChanged(Text5, New System.EventArgs())
            Text5.Focus()
        Else
            Call ReleaseClear(Me)
            Call ReleaseLoad(Me)
        End If
        AutoExport.dmCreateReleaseXml(invNo)
    End Sub
    Private Sub Command5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command5.Click
        On Error Resume Next
        Dim invNo As String = Text5.Text
        Dim usrLog As New List(Of PmsUtl.UserLogModel)()
        Dim msgstr1 As String = Command5.Text.Trim
        If MsgBox(Space(4) & Mid(msgstr1, 2, msgstr1.Length) & " !!! " & Chr(13) & "Are You Sure ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo) = vbYes Then
            If Command2.Text <> "&Accept" Then pmsessgballRelease.JK_DeleteAll(Text5.Text, "release", Me.Handle.ToInt32.ToString)
            Call ReleaseDelete(Me, usrLog)
            Call PmsUtl.WriteUserlog_Thread("Stock Release Delete", invNo, "RELEASE", Val(Text14.Text), "", "", "", "", usrLog, 3, 31201)
            Dim objMUnit As New pmsClsMultiUnit_UC()
            objMUnit.dmDeleteMultiUnit(dtMUnitRelease, invNo, 31201, 1, False)
            Call ReleaseClear(Me)
            Call ReleaseLoad(Me)
        End If
    End Sub
    Private Sub DTPicker1_CloseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DTPicker1.CloseUp
        On Error Resume Next
        Text6.Text = VB6.Format(DTPicker1.Value, "dd/MM/yyyy")
    End Sub
End Class
