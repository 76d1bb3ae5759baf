Option Strict Off
Option Explicit On

Partial Friend Class Form3
    ''' <summary>
    ''' Writes one numbered step of the sale accept/modify trace (Command2_Click, Command4_Click)
    ''' to the error log, in the same "SALE-MODIFY [step]" form as the print steps. Does nothing
    ''' when tracing is off; a logging failure never interrupts the save.
    ''' </summary>
    Private Sub LogSaleModifyStep(ByVal traceEnabled As Boolean, ByVal stepNumber As String, ByVal message As String, ByVal functionName As String)
        If traceEnabled = False Then Exit Sub
        Try
            GlobalErrorHandler.LogMessage("SALE-MODIFY [" & stepNumber & "] invoice=" & Text5.Text.Trim() & " | " & message, functionName, "Sale.frm")
        Catch
        End Try
    End Sub
End Class
