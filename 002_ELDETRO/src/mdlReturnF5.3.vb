' Scales an item's stored sale rate to a given MRP and shows the result in the target control's
' Text. It reads the item's stock rows, newest pno2 first, and uses the first row whose mrp and
' salerate are both positive.
Imports System.Data.OleDb
Imports System.Math
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Module mdlReturnF5


    Public Function Rk_MrpToOtherRateCreditReturn(ByRef target As Object, ByRef P_PNo1 As Object, ByRef P_Mrp As Object)
        On Error Resume Next


        Dim strSql As String = String.Empty
        Dim salerate As New Double
        Dim p_cNs1Rate As New Double
        Dim otherrate As New Double
        Dim i, pNo1Value As Integer
        Dim sMrp As New Double
        Dim rsRetQty = New DataTable
        sMrp = 0
        salerate = 0
        otherrate = 0
        pNo1Value = P_PNo1
        sMrp = P_Mrp
        ' A zero MRP exits before target is written, so its text stays unchanged.
        If sMrp = 0 Then Exit Function
        strSql = "select mrp,salerate  from stock where pno1 = " & pNo1Value.ToString.Trim & " order by pno2 desc"
        rsRetQty = (pmsFillDataTable(strSql, ADOStrcnn))
        If rsRetQty.Rows.Count > 0 Then
            For i = 0 To rsRetQty.Rows.Count - 1
                If (rsRetQty.Rows(i)("mrp") > 0) Then
                    ' The salerate = 0 test keeps only the first qualifying row; for example,
                    ' salerate 80, row mrp 100 and given MRP 120 give 96.
                    If ((rsRetQty.Rows(i)("salerate") > 0) And salerate = 0) Then
                        salerate = (rsRetQty.Rows(i)("salerate").ToString) * sMrp / rsRetQty.Rows(i)("mrp").ToString
                    End If
                End If
            Next
        End If
        ' If no row qualifies, zero is formatted and written.
        target.Text = DecimalUpto24Num(salerate)
        rsRetQty.Clear()
        rsRetQty.Dispose()

    End Function


End Module
