Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Partial Module as_mdlInvoiceWiseTaxCalculation

    ''' <summary>
    ''' Totals of the shortage ("SHORTAGE") or breakage ("BREAKAGE") entries dated d1 to d2, read
    ''' from the company file: quantity (quantity + free), number of lines and amount. cn is the
    ''' report file and is not read.
    ''' </summary>
    Public Sub asShortageBreakageCalcTest(ByVal Kind As String, ByVal d1 As Date, ByVal d2 As Date, ByVal cn As Object, ByRef TotQty As Double, ByRef TotPcs As Double, ByRef TotAmount As Double)
        On Error Resume Next
        Dim tbl As String = If(UCase(Kind) = "BREAKAGE", "breakage", "shortage")
        Dim cmd As New OleDbCommand("select sum(d.quantity + d.freequantity), count(*), sum(d.amount) from " & tbl & " h inner join " & tbl & "detail d on h.invno = d.invno where h.invdate between ? and ?", G_OleCon)
        cmd.Parameters.AddWithValue("d1", d1.Date)
        cmd.Parameters.AddWithValue("d2", d2.Date)
        Using rd As OleDbDataReader = cmd.ExecuteReader()
            If rd.Read() Then
                TotQty = Val(Convert.ToString(rd(0)))
                TotPcs = Val(Convert.ToString(rd(1)))
                TotAmount = Val(Convert.ToString(rd(2)))
            End If
        End Using
    End Sub
End Module
