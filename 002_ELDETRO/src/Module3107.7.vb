Option Strict Off
Option Explicit On
Partial Module Module3107
    ''' <summary>
    ''' Empties the stock hold screen before a voucher is read into it: the date is today, the
    ''' entry fields and totals are blank and ListGrid keeps only its header row, because
    ''' HoldEditRead adds detail rows from row 1.
    ''' </summary>
    Public Sub HoldClear(ByVal Form3107 As Form3107)
        On Error Resume Next
        Form3107.Text6.Text = Format(Today(), "dd/MM/yyyy")
        For Each t As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Form3107.TextPrd, Form3107.Text1, Form3107.Text7, Form3107.Text8, Form3107.Text9, Form3107.Text11, Form3107.Text12, Form3107.Text13, Form3107.Text14, Form3107.Text19, Form3107.Text20, Form3107.Text21, Form3107.Text23, Form3107.Text37, Form3107.Text43, Form3107.Text51, Form3107.txtProdPos}
            t.Text = ""
        Next
        Form3107.ListGrid.Rows = 1
        Form3107.dtMUnitHold.Rows.Clear()
    End Sub
End Module
