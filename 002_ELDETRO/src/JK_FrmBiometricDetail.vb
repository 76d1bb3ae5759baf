Option Strict Off
Option Explicit On

Imports System.Data.OleDb

' Enrols up to ten fingers of the party in txtpcode: each capture adds a grid row (done by
' JK_BiometricClass), Save stores their ISO templates in PartyBiometricDetail (F1..F10).
Partial Class JK_FrmBiometricDetail

    Private bio As JK_BiometricClass

    Private Sub JK_FrmBiometricDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        dgvFinger.Rows.Clear()
        bio = New JK_BiometricClass()
        bio.FingerPicture = picFinger
        bio.FingerStatus = lblStatus
        bio.FingerdataGridView = dgvFinger
        bio.PartyCode = Val(txtpcode.Text)
        If Not bio.DeviceAvailable Then lblStatus.Text = "Fingerprint device not found."
    End Sub

    Private Sub btnCapture_Click(sender As Object, e As EventArgs) Handles btnCapture.Click
        If bio Is Nothing OrElse Not bio.DeviceAvailable Then
            MsgBox("Fingerprint device not found.", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        bio.StartCaptureFingerPrint()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Dim prints As New List(Of Byte())
        For Each r As DataGridViewRow In dgvFinger.Rows
            Dim fd As MANTRA.FingerData = TryCast(r.Cells(1).Value, MANTRA.FingerData)
            If fd IsNot Nothing AndAlso prints.Count < 10 Then prints.Add(fd.ISOTemplate)
        Next
        If prints.Count = 0 Then
            MsgBox("Please capture finger first", MsgBoxStyle.Information, "PMS")
            Exit Sub
        End If
        Using cn As New OleDbConnection(ADOStrcnn4)
            cn.Open()
            Dim cmd As New OleDbCommand("delete from PartyBiometricDetail where Pcode=?", cn)
            cmd.Parameters.AddWithValue("?", Val(txtpcode.Text))
            cmd.ExecuteNonQuery()
            Dim cols As String = "Pcode", marks As String = "?"
            For i As Integer = 1 To prints.Count
                cols &= ",F" & i
                marks &= ",?"
            Next
            cmd = New OleDbCommand("insert into PartyBiometricDetail (" & cols & ") values (" & marks & ")", cn)
            cmd.Parameters.AddWithValue("?", Val(txtpcode.Text))
            For Each p As Byte() In prints
                cmd.Parameters.AddWithValue("?", p)
            Next
            cmd.ExecuteNonQuery()
        End Using
        MsgBox("Fingerprint saved.", MsgBoxStyle.Information, "PMS")
        Me.Close()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
