Option Strict Off
Option Explicit On
Partial Module Module1101

    ''' <summary>
    ''' The tax plan for a transfer-out line of product pno1. With the customer's state
    ''' (txtCommon(5)) blank or the company's own, touttax is used, else saletax. For another state
    ''' the first non-blank of TOUTTAXRETAIL, saletaxRetail, touttax, saletax is taken. An unknown
    ''' product gives "".
    ''' </summary>
    Public Function FindRetailTaxTout(ByVal asFrm As Object, ByVal invNoBox As Object, ByVal invNoBox2 As Object, ByVal pno1 As Integer) As String
        On Error Resume Next
        Dim qdf As Microsoft.Office.Interop.Access.Dao.QueryDef
        Dim rsProd As Microsoft.Office.Interop.Access.Dao.Recordset
        Dim stateCode As String = ""
        FindRetailTaxTout = ""
        qdf = pms.Db.CreateQueryDef("", "select touttax, saletax, TOUTTAXRETAIL, saletaxRetail from product where pno1 = [p0]")
        qdf.Parameters("p0").Value = pno1
        rsProd = qdf.OpenRecordset()
        If rsProd.RecordCount = 0 Then Exit Function
        stateCode = asFrm.txtCommon(5).Text.ToString.Trim
        If stateCode = "" Or stateCode = pms.Mytable1000.Fields("statecode").Value.ToString.Trim Then
            FindRetailTaxTout = FirstTaxPlan(rsProd, "touttax", "saletax")
        Else
            FindRetailTaxTout = FirstTaxPlan(rsProd, "TOUTTAXRETAIL", "saletaxRetail", "touttax", "saletax")
        End If
        rsProd.Close()
    End Function

    ''' <summary>The first of the named product fields that holds a non-blank plan, or "".</summary>
    Friend Function FirstTaxPlan(ByVal rsProd As Microsoft.Office.Interop.Access.Dao.Recordset, ByVal ParamArray fieldNames() As String) As String
        For Each fieldName As String In fieldNames
            If Not IsDBNull(rsProd.Fields(fieldName).Value) AndAlso rsProd.Fields(fieldName).Value.ToString.Trim.Length > 0 Then
                Return rsProd.Fields(fieldName).Value.ToString.Trim
            End If
        Next
        Return ""
    End Function
End Module
