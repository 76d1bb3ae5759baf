' Extends the PMSModMailSMS module with a sale-invoice file function that returns an empty string
' for any invoice number and connection string.
Imports System.Data.OleDb
Imports AppLogs
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports ELDETRO.PmsMailSMS
Imports ELDETRO.PmsMessage

Partial Module PMSModMailSMS

    Function dmCreateSaleInvoiceFile(ByVal invno As String, ByVal Constr As String) As String
        ' On Error Resume Next
        Dim xSrno As Object
        Dim filenm As String
        filenm = ""
        Return filenm

    End Function
    
End Module
