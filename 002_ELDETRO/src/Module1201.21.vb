Option Strict Off
Option Explicit On
Partial Module Module1201
    ''' <summary>
    ''' Opens the transfer in screen for a new entry (an empty entType) or an edit ("Modify"); P_CompAdd
    ''' fills the cash/credit list.
    ''' </summary>
    Public Sub TransferInLoad(ByVal frm As Object, Optional ByVal entType As String = "")
        On Error Resume Next
        If frm Is Nothing Then frm = Form1201
        Call P_CompAdd(frm)
        If entType.Trim = "Modify" Then
            frm.Text = "Transfer In Edit"
            frm.Command2.Text = "&Modify"
        Else
            frm.Text = "Transfer In Entry"
            frm.Command2.Text = "&Accept"
            frm.Text6.Text = Format(Today, "dd/MM/yyyy")
            frm.Text29.Text = frm.Text6.Text
        End If
        frm.Show()
        frm.BringToFront()
        frm.Text6.Focus()
    End Sub
End Module
