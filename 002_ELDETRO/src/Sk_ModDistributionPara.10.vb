' Builds a print-preview query for a bill type within a partial module. A single function compares
' the bill-type string against a chain of known document names and assigns the matching SQL text.
' The text targets the sale table and uses the Access/Jet First aggregate. Any runtime error is
' absorbed by an On Error handler, and the function hands back an empty string.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
Imports Microsoft.Office.Interop

Partial Module Sk_ModDistributionPara

    Public Function JK_getPrintPreview(ByRef billType As String) As String
        ' Any runtime error jumps to ER, whose Resume Next continues at the statement after the
        ' one that failed, so errors never reach the caller.
        On Error GoTo ER
        ' The return value is set only here, so every call returns an empty string whatever
        ' billType holds.
        JK_getPrintPreview = ""
        Dim SQL As String = String.Empty
        ' Every branch, including the empty-string case and the final Else for unlisted names,
        ' assigns the same text, so the chosen bill type does not change the query.
        If billType = "" Then
            ' The subquery picks one invno with First, and the outer select returns every sale row
            ' carrying that invoice number; the string is only built here and no connection runs
            ' it.
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "SALE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "PACKINGSLIP" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "SALEORDER" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "SAMPLE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "MONEYRECEIPT" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "PURCHASE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "CHALLAN" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "ORDERFORM" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "CREDITNOTE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "TRANSFERIN" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "TRANSFEROUT" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "REPLACEIN" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "REPLACEOUT" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "SHORTAGE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "SURPLUS" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "BREAKAGE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "GODOWNTRANSFER" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "QUOTATION" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "HOLD" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "RELEASE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "DEBITNOTE" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "VOUCHER" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "JOURNAL" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        ElseIf billType = "MJOURNAL" Then
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        Else
            SQL = "select  * from sale where invno = (SELECT First (sale.invno) AS invno from sale)"
        End If
        ' The query text is cleared before leaving, so it is neither returned nor passed on.
        SQL = Nothing
        Exit Function
ER:
        ' Resumes at the statement following the failing one, so the function still finishes and
        ' returns the empty string set earlier.
        Resume Next
    End Function

End Module
