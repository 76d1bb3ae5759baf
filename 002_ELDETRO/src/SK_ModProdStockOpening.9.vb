' Appends one product to a form's flex grid by number and keeps the grid's row total in step. The
' product and its company party are read in one query, and one new row is added when a record is
' found. Columns with a matching field are filled from that record, column 28 gets today's date,
' and every other column up to 35 is cleared. The new row is then selected and scrolled into view,
' and the total label is refreshed. With Option Strict Off the form is used late-bound, so its
' controls are resolved only at run time.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports PmsGuidSourceNet4v2
Partial Module SK_ModProdStockOpening

    ''' <summary>
    ''' rKfrm must expose MSHFlexGrid1 and Label13. When ProductPno is left at 0 the query asks for
    ''' Pno1=0, and the grid changes only if such a product exists.
    ''' </summary>
    Sub RkNewProductAddInGrid(ByRef rKfrm As Object, Optional ByRef ProductPno As Integer = 0)
        ' Any failing statement is skipped and the next one runs. A missing field or control
        ' therefore leaves the row partly filled instead of stopping the routine.
        On Error GoTo ErrorHandle
        Dim SqlStr As String = String.Empty
        Dim RsTemp As New ADODB.Recordset
        Dim RKcnt As Integer, i As Integer, ctr As Integer, pn As Integer
        Dim rkFlexGrd As Object
        rkFlexGrd = rKfrm
        SqlStr = ""
        ' The LEFT JOIN keeps products that have no matching party. For those, Prname and pcode
        ' come back null and are written as empty cells below.
        SqlStr = "SELECT product.pname As Pname,product.pno1, product.pack1, product.pack2,party.pname As Prname,product.Rack, product.PURCHASETAX,product.groupname As GroupName, party.pcode FROM (product LEFT JOIN party ON product.company = party.pcode) Where Pno1=" & ProductPno
        ' A static cursor makes RecordCount return the real count, so the RKcnt > 0 test is
        ' reliable.
        RsTemp.Open(SqlStr, G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RKcnt = RsTemp.RecordCount
        ' Only the first matching record is used, even when several products share the number.
        If RKcnt > 0 Then
            ' The row is added first and its index taken after. For example, Rows 5 becomes 6, so
            ' ctr is 5.
            rkFlexGrd.MSHFlexGrid1.Rows += 1
            ctr = rkFlexGrd.MSHFlexGrid1.Rows - 1
            pn = rkFlexGrd.MSHFlexGrid1.Row
            If Not IsDBNull(RsTemp.Fields("pname").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 0, RsTemp.Fields("pname").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 0, "")
            End If
            ' Columns 1 to 14 start empty. Record values go only into columns 0, 15, 18, 19, 20,
            ' 23, 24, 25 and 30.
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 1, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 2, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 3, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 4, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 5, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 6, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 7, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 8, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 9, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 10, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 11, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 12, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 13, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 14, "")
            If Not IsDBNull(RsTemp.Fields("pno1").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 15, RsTemp.Fields("pno1").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 15, "")
            End If
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 16, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 17, "")
            If Not IsDBNull(RsTemp.Fields("PURCHASETAX").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 18, RsTemp.Fields("PURCHASETAX").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 18, "")
            End If
            If Not IsDBNull(RsTemp.Fields("pack1").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 19, RsTemp.Fields("pack1").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 19, "")
            End If
            If Not IsDBNull(RsTemp.Fields("pack2").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 20, RsTemp.Fields("pack2").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 20, "")
            End If
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 21, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 22, "")
            If Not IsDBNull(RsTemp.Fields("GroupName").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 23, RsTemp.Fields("GroupName").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 23, "")
            End If
            If Not IsDBNull(RsTemp.Fields("Prname").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 24, RsTemp.Fields("Prname").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 24, "")
            End If
            If Not IsDBNull(RsTemp.Fields("Rack").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 25, RsTemp.Fields("Rack").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 25, "")
            End If
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 26, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 27, "")
            ' The date is stored as text in day/month/year order.
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 28, Format(Today, "dd/MM/yyyy"))
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 29, "")
            If Not IsDBNull(RsTemp.Fields("pcode").Value) Then
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 30, RsTemp.Fields("pcode").Value)
            Else
                rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 30, "")
            End If
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 31, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 32, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 33, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 34, "")
            rkFlexGrd.MSHFlexGrid1.set_TextMatrix(ctr, 35, "")
            ' Selecting the new row at column 0 and making it TopRow leaves the added product
            ' visible and ready for entry.
            rkFlexGrd.MSHFlexGrid1.row = rkFlexGrd.MSHFlexGrid1.rows - 1
            rkFlexGrd.MSHFlexGrid1.Col = 0
            rkFlexGrd.MSHFlexGrid1.TopRow = rkFlexGrd.MSHFlexGrid1.Rows - 1
        End If
        If Not RsTemp Is Nothing Then
            RsTemp.Close()
        End If
        rkFlexGrd.MSHFlexGrid1.Focus()
        ' Rows - 1 counts one header row out. For example, 6 rows show "TOTAL :5". The label is
        ' refreshed even when no product was found.
        i = rkFlexGrd.MSHFlexGrid1.Rows - 1
        rkFlexGrd.Label13.Text = "TOTAL :" & Val(CStr(i))
        rkFlexGrd = Nothing
        SqlStr = Nothing
        RsTemp = Nothing
        RKcnt = 0
        i = 0
        ctr = 0
        pn = 0
        Exit Sub
' Resume Next goes back to the statement after the one that failed.
ErrorHandle:
        Resume Next
    End Sub
End Module
