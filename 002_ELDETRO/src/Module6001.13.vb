Option Strict Off
Option Explicit On
Partial Module Module6001
    ''' <summary>
    ''' Opens the sale order screen. Menu6001 picks the mode (1001 new, 1002 modify, 1003 delete);
    ''' OrderINClear empties the form and dm_OrderInGridStructure lays out the item grid; a new
    ''' order gets the next serial of orderin in Text1.
    ''' </summary>
    Public Sub OrderINLoad(Optional ByVal myForm As Form6001 = Nothing)
        On Error Resume Next
        If myForm Is Nothing Then myForm = Form6001
        Call OrderINClear(myForm)
        Call dm_OrderInGridStructure(myForm)
        If Menu6001 = 1002 Then
            myForm.Text = "Sale Order Edit"
            myForm.Command2.Text = "&Modify"
        ElseIf Menu6001 = 1003 Then
            myForm.Text = "Sale Order Delete"
            myForm.Command2.Text = "&Delete"
        Else
            myForm.Text = "Sale Order Entry"
            myForm.Command2.Text = "&Accept"
            myForm.Text2.Text = Format(Today, "dd/MM/yyyy")
            myForm.Text1.Text = SK_NewMultiIntSNo("sno", "orderin", G_Con, myForm.Text2.Text, "date")
        End If
        myForm.Show()
        myForm.BringToFront()
        myForm.txtParty.Focus()
    End Sub
End Module
