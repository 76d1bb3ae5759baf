Option Strict Off
Option Explicit On
Partial Module Sk_ModSelection

    ''' <summary>
    ''' Exports a listing grid to Excel with the company information (Mytable1000) above it and
    ''' opens it. P_Caption and P_Extra (the listing's heading and a note) are taken as the callers
    ''' pass them; the workbook carries the company heading only.
    ''' </summary>
    Public Function asExportToExcelInformation(ByVal P_Grid As Object, Optional ByVal P_Caption As String = "", Optional ByVal P_Extra As String = "") As String
        On Error Resume Next
        Return DateFormatDll.Module1.ExportToExcelWithCompInfo(P_Grid, pms.Mytable1000)
    End Function

End Module
