Option Strict Off
Option Explicit On
Partial Module Stra

    ''' <summary>
    ''' Blanks the entry boxes of the stock-transfer screen for a new entry: the line being typed,
    ''' the transport details, remarks, charges and the totals.
    ''' </summary>
    Public Sub TextClear(ByVal strans As Object)
        On Error Resume Next
        For Each nm As String In {"Text10", "Text1", "Text6", "Text8", "txtqtyG", "Text11", "txtqtyfarechargeperqtyamt", "txtProdPos", "txtRemarks", "txtLorryNo", "txtDrivername", "txtcharge", "txtFarechargeQty", "txtlbcharge", "txtlbamt"}
            strans.Controls.Find(nm, True)(0).Text = ""
        Next
        strans.Label8.Text = 0
        strans.LblAmount.Text = 0
    End Sub
End Module
