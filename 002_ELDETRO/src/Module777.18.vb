Option Strict Off
Option Explicit On
Partial Module Module777
    ''' <summary>
    ''' Opens the quotation screen for a new quotation: GridClearDistQ empties the item grids and
    ''' P_ComboAddDistributionQ fills the lists.
    ''' </summary>
    Public Sub DistributionLoadQ(ByVal frm As Object)
        On Error Resume Next
        If frm Is Nothing Then frm = Form33
        Call GridClearDistQ(frm)
        Call P_ComboAddDistributionQ(frm)
        frm.Text = "Quotation Entry"
        frm.Command2.Text = "&Accept"
        frm.Text6.Text = Format(Today, "dd/MM/yyyy")
        frm.Show()
        frm.BringToFront()
        frm.Text5.Focus()
    End Sub
End Module
