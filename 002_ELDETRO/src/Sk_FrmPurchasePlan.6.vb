' Handles input events for the purchase plan form. It expands and checks the fourth discount basis
' entry, passes the Enter key on the label box to KeyF, and puts focus on Text1 when the form
' first appears.
Option Strict Off
Option Explicit On
Imports System.Data.SqlClient
Imports DateFormatDll
Partial Class Sk_FrmPurchasePlan
    Inherits System.Windows.Forms.Form

#Region "Form Events"


    Private Sub txtdisc4_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtdisc4.Validating
        On Error Resume Next
        ' Any runtime error jumps to err1, which resumes at the next line, so errors are skipped
        ' rather than raised.
        On Error GoTo err1
        Dim xdisc4 As String = ""
        Dim s As String = ""
        s = txtdisc4.Text.Trim.ToUpper
        If s = "B" Or s = "BA" Or s = "BAS" Then
            txtdisc4.Text = "BASE"
        ElseIf s = "A" Or s = "AF" Or s = "AFT" Or s = "AFTE" Or s = "AFTER" Or s = "AFTER A" Or s = "AFTER AL" Then
            txtdisc4.Text = "AFTER ALL"
        ElseIf s = "A" Or s = "AF" Or s = "AFT" Or s = "AFTE" Or s = "AFTER" Or s = "AFTER D" Or s = "AFTER DI" Or s = "AFTER DIS" Or s = "AFTER DISC" Then
            txtdisc4.Text = "AFTER DISC1"
        End If
        xdisc4 = txtdisc4.Text.Trim.ToUpper
        ' Valid entries are BASE, AFTER DISC1, AFTER DISC2, AFTER ALL or blank. AFTER DISC2 is
        ' never expanded from a prefix, so it must be typed in full. Any other text sets Cancel,
        ' which keeps focus in the box.
        If xdisc4 = UCase("BASE") Then

        ElseIf xdisc4 = UCase("AFTER DISC1") Then

        ElseIf xdisc4 = UCase("AFTER DISC2") Then

        ElseIf xdisc4 = UCase("AFTER ALL") Then

        ElseIf xdisc4 = "" Then

        Else
            MsgBox("Invalid Entry")
            eventArgs.Cancel = True
        End If
        eventArgs.Cancel = eventArgs.Cancel
        xdisc4 = Nothing
        s = Nothing
        Exit Sub
err1:
        Resume Next
    End Sub
    Private Sub txtLabel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtLabel.Enter
        On Error Resume Next
        Call TextSelect(Me.ActiveControl)
    End Sub
    Private Sub txtLabel_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLabel.KeyPress
        On Error Resume Next
        ' Only Enter (character code 13) is forwarded; other keys are handled as normal.
        If Asc(eventArgs.KeyChar) = 13 Then
            Call KeyF(eventArgs)
        End If
    End Sub
    Private Sub Sk_FrmPurchasePlan_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        Text1.Focus()

    End Sub
#End Region
End Class
