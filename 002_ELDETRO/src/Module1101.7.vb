' Shows optional profit figures on Form1101 for the product and batch entered. It reads the
' batch's netrate from the stock table, takes the retail rate from Text54, and fills the
' margin-percent, margin-amount and sale-net labels, each only when its own parameter is on.
' Nothing runs unless "hotinfo" is on and TextPrd is not empty.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Imports System.Data.OleDb

Imports PMSWNET.KbModCommonForAll
Imports PMSWNET.KbModForALLReport
Imports PMSWNET.KbCls1101_065
Imports PMSWNET.KbModForReportCls

Imports ADOX
Imports ADODB

Imports MSHierarchicalFlexGridLib
Imports Microsoft.Office.Interop

Imports pmsCommonNet4v2
Imports PMSWNET.KbModCommonForAllNet4V2

Partial Module Module1101
    Public Sub ToutHotInformationProfit(ByRef asFrm As Form1101)

        ' Any runtime error, such as non-numeric Text54 or no matching stock row, skips the
        ' failing line and goes on, so some labels may keep old values.
        On Error GoTo MyError
        Dim rs As Double
        Dim StrSql As String = String.Empty
        Dim a_RetailRate As Double
        Dim rsRetail As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim ssProduct As String = String.Empty
        Dim pno1 As Integer
        Dim bn As String = String.Empty

        'Hot Information
        If GetParameterDataTable("hotinfo", False, 0) = True Then
            ssProduct = asFrm.TextPrd.Text
            If ssProduct = "" Then Exit Sub
            ' The product number comes from AccessibleDescription, not from the visible text.
            pno1 = Val(asFrm.TextPrd.AccessibleDescription)
            bn = asFrm.Text13.Text.Trim
            ' Quotes in the batch number are doubled so the SQL literal stays intact.
            StrSql = "select netrate from stock where (pno1=" & pno1.ToString.Trim & " and batchno='" & bn.Replace("'", "''") & "')"
            rsRetail = pms.Db.OpenRecordset(StrSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenDynaset)
            rs = CDbl(asFrm.Text54.Text)
            ' Rounds to two decimals through text, so 10.456 becomes 10.46.
            a_RetailRate = Format(CDbl(rs), "########0.00")
            a_RetailRate = Val(a_RetailRate)
            If GetParameterDataTable("vvimargininper", False, 0) = True Then
                asFrm.Label84.Visible = True
                asFrm.Label85.Visible = True
                ' Margin as a percent of netrate: retail 120 and netrate 100 give
                ' (120-100)/100*100 = 20.00.
                asFrm.Label85.Text = Format(Val(a_RetailRate - rsRetail.Fields("netrate").Value.ToString) / Val(rsRetail.Fields("netrate").Value.ToString) * 100, "########0.00")
            End If
            If GetParameterDataTable("vvimarginamount", False, 0) = True Then
                asFrm.Label82.Visible = True
                asFrm.Label83.Visible = True
                asFrm.Label83.Text = Format(Val(a_RetailRate - rsRetail.Fields("netrate").Value.ToString), "########0.00")
            End If
            'FLD----------
            If KbModCommonForAll.GetParameterDataTable("vvisalenet", False, 0) = True Then
                asFrm.Label72.Visible = True
                asFrm.Label73.Visible = True
                asFrm.Label73.Text = Format(a_RetailRate, "########0.00")
            End If
            'FLD----------
        End If

        a_RetailRate = 0
        StrSql = Nothing
        rs = 0
        rsRetail = Nothing
        bn = Nothing
        pno1 = 0
        ssProduct = Nothing
        Exit Sub
MyError:
        Resume Next
    End Sub

End Module
