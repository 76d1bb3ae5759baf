Option Strict Off
Option Explicit On
Partial Module Module333
    ''' <summary>
    ''' Opens the packing slip (sale challan) screen for a new slip: the form handed in (or the default
    ''' Form333) gets its caption, the Accept caption, an empty item grid and header and today's date, and is shown.
    ''' </summary>
    Public Sub DistributionLoad_SP(ByVal myform As Object)
        On Error Resume Next
        If myform Is Nothing Then myform = Form333
        myform.Text = "Packing Slip Entry"
        ' A new slip starts with no lines (its grid has no heading row: DistributionEditRead_SP fills it from row 0)
        ' and without the number, party or totals of the last one.
        myform.ListGrid.Rows = 0
        For Each box As String In New String() {"Text5", "TextParty", "Text99", "Text20", "Text12", "Text4", "Text40", "Text10", "Text52", "Text14"}
            CallByName(myform, box, CallType.Get).Text = ""
        Next
        myform.Command2.Text = "&Accept"
        myform.Command4.Text = "Accept && &Print"
        myform.Text6.Text = Format(Today, "dd/MM/yyyy")
        myform.Show()
        myform.BringToFront()
        myform.TextParty.Focus()
    End Sub
End Module
