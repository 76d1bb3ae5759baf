' Deletes every distribution parameter entry whose trimmed record name matches the form's Text1
' text, from two tables over one ADO connection.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Partial Module Sk_ModDistributionPara
    Public Sub Sk_DeleteDistribuionPara()
        On Error GoTo DeleteErr
        Dim tmpSql As String = String.Empty
        Dim custSql As String = String.Empty
        Dim frmDistributionPara As Sk_FrmDistributionPara
        'Delete the distribution parameter record
        frmDistributionPara = Sk_FrmDistributionPara
        Dim Cn As New ADODB.Connection
        Dim rs As New ADODB.Recordset
        Dim Rsd As New ADODB.Recordset
        Cn.Open(pms.ADOStrcnn)
        ' Apostrophes are doubled so a name such as O'Neil still forms a valid SQL literal, and
        ' stored names are trimmed before comparing.
        tmpSql = "Delete * From distributionparameter Where Ltrim(Rtrim(recordname)) = '" & frmDistributionPara.Text1.Text.Trim.Replace("'", "''") & "'"
        rs.Open(tmpSql, Cn, 3, 2)
        ' The same name is matched in the second table.
        custSql = "Delete * From distributionpara Where Ltrim(Rtrim(recordname)) = '" & frmDistributionPara.Text1.Text.Trim.Replace("'", "''") & "'"
        Rsd.Open(custSql, Cn, 3, 2)
        If Not rs Is Nothing Then rs.Close()
        frmDistributionPara = Nothing
        Cn = Nothing
        rs = Nothing
        Rsd = Nothing
        tmpSql = Nothing
        custSql = Nothing
        Exit Sub
DeleteErr:
        ' After any error, execution continues at the statement following the failing one.
        Resume Next
    End Sub
End Module
