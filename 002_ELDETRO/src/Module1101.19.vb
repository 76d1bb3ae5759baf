Option Strict Off
Option Explicit On
Partial Module Module1101
    ''' <summary>
    ''' Opens the transfer out screen: TransferOutLoad_INIT makes it ready for a new entry and, unless
    ''' reload = 1 (the reload after a save, the form already showing), the form is shown.
    ''' </summary>
    Public Sub TransferOutLoad(ByVal frm As Object, Optional ByVal reload As Integer = 0)
        On Error Resume Next
        If frm Is Nothing Then frm = Form1101
        Call TransferOutLoad_INIT(frm, reload)
        If reload = 0 Then
            frm.Show()
            frm.BringToFront()
        End If
        frm.Text6.Focus()
    End Sub

    ''' <summary>
    ''' Makes the transfer out screen ready for the next entry: TransferOutClear empties it and the
    ''' caption and the Accept button follow Menu1101 (202 is modify).
    ''' </summary>
    Public Sub TransferOutLoad_INIT(ByVal frm As Object, Optional ByVal reload As Integer = 0)
        On Error Resume Next
        Dim asFrm As Form1101 = CType(frm, Form1101)
        Call TransferOutClear(asFrm)
        If Menu1101 = 202 Then
            asFrm.Text = "Transfer Out Edit"
            asFrm.Command2.Text = "&Modify"
        Else
            asFrm.Text = "Transfer Out Entry"
            asFrm.Command2.Text = "&Accept"
            asFrm.Text6.Text = Format(Today, "dd/MM/yyyy")
        End If
    End Sub
End Module
