Option Strict Off
Option Explicit On
Partial Module Module333
    ''' <summary>
    ''' Opens the packing slip (sale challan) screen for a new slip: the form handed in (or the default
    ''' Form333) gets its caption, the Accept caption, an empty item grid and today's date, and is shown.
    ''' </summary>
    Public Sub DistributionLoad_SP(ByVal myform As Object)
        On Error Resume Next
        If myform Is Nothing Then myform = Form333
        myform.Text = "Packing Slip Entry"
        ' A new slip starts with no lines; its grid has no heading row (DistributionEditRead_SP fills it from row 0).
        myform.ListGrid.Rows = 0
        myform.Command2.Text = "&Accept"
        myform.Command4.Text = "Accept && &Print"
        myform.Text6.Text = Format(Today, "dd/MM/yyyy")
        myform.Show()
        myform.BringToFront()
        myform.TextParty.Focus()
    End Sub
End Module
