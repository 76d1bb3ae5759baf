Option Strict Off
Option Explicit On
Partial Module Module1201
    ''' <summary>
    ''' Opens the transfer in screen for a new entry (an empty entType) or an edit ("Modify"); P_CompAdd
    ''' fills the cash/credit list; a new entry gets the next number.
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
            ' A new entry starts with no totals of the last one (items, total, discount, tax, gross).
            For Each box As String In New String() {"Text20", "Text12", "Text43", "Text42", "Text14"}
                CallByName(frm, box, CallType.Get).Text = ""
            Next
        End If
        frm.Show()
        frm.BringToFront()
        ' A new entry is proposed the next entry number (Text26, sno) through the module's numbering object.
        If entType.Trim <> "Modify" Then
            pmsessgballTransferin.Main(ADOStrcnn, ADOStrcnn3, loginoperator, asLoginDate, asLoginTime, RunFromNode, NOMISSINGINVONCLIENT)
            pmsessgballTransferin.JK_NewMultiSeriesNo_All(frm.Text26, "", frm.Text6.Text, "", "transferin", "sno", "sdate", False, 0, frm.Handle.ToInt32, 0)
        End If
        frm.Text6.Focus()
    End Sub
End Module
