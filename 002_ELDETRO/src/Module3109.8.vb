Option Strict Off
Option Explicit On
Partial Module Module3109
    ''' <summary>
    ''' Empties the stock release screen before the next voucher: the date is today, the entry
    ''' fields and totals are blank and ListGrid keeps only its header row, because the edit
    ''' read adds detail rows from row 1.
    ''' </summary>
    Public Sub ReleaseClear(ByVal Form3109 As Form3109)
        On Error Resume Next
        Form3109.Text6.Text = Format(Today(), "dd/MM/yyyy")
        For Each t As System.Windows.Forms.Control In New System.Windows.Forms.Control() {Form3109.TextPrd, Form3109.Text1, Form3109.Text7, Form3109.Text8, Form3109.Text9, Form3109.Text11, Form3109.Text12, Form3109.Text13, Form3109.Text14, Form3109.Text19, Form3109.Text20, Form3109.Text21, Form3109.Text23, Form3109.Text37, Form3109.Text43, Form3109.Text51, Form3109.txtProdPos}
            t.Text = ""
        Next
        Form3109.ListGrid.Rows = 1
        Form3109.dtMUnitRelease.Rows.Clear()
    End Sub
End Module
