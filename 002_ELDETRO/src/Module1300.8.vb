Option Strict Off
Option Explicit On
Partial Module Module1300
    ''' <summary>
    ''' Opens the debit note (return to supplier) screen: DebitClear empties it and
    ''' RK_ResizeDebitDetailGrid lays out the item grid. An empty entType is a new note, "Modify" an edit.
    ''' </summary>
    Public Sub DebitLoad(ByVal frm As Object, Optional ByVal entType As String = "")
        On Error Resume Next
        If frm Is Nothing Then frm = Form1300
        Dim frmdbt As Form1300 = CType(frm, Form1300)
        Call DebitClear(frmdbt)
        Call RK_ResizeDebitDetailGrid(frmdbt)
        If entType.Trim = "Modify" Then
            frmdbt.Text = "Debit Note Edit"
            frmdbt.Command2.Text = "&Modify"
        Else
            frmdbt.Text = "Debit Note Entry"
            frmdbt.Command2.Text = "&Accept"
            frmdbt.Text1.Text = Format(Today, "dd/MM/yyyy")
        End If
        frmdbt.Show()
        frmdbt.BringToFront()
        frmdbt.Text6.Focus()
    End Sub
End Module
