' Looks up one product by its pno1 code, along with its company party and unit, and appends it as
' a new last row of the flex grid on the form passed in. It then selects and scrolls to that row
' and refreshes the total label. The form is passed as Object, so its grid and label members are
' resolved late, at run time. Any error jumps to the handler, which resumes at the following
' statement, so failures are skipped silently rather than raised to the caller.
Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports ADODB
Imports pmsCommonNet4v2.Gen
Partial Module SK_ModProdStockOpening

    '  SaleVan
#Region "---------------------------------------------------------------------"

#Region "--------------------------- RkNewProductOnlyAddInGrid  ----------------------------------"
    ''' <summary>
    ''' ProductPno defaults to 0 and is concatenated into the SQL as a bare number. A call without
    ''' it therefore looks up rows where Pno1=0.
    ''' </summary>
    Sub RkNewProductOnlyAddInGrid(ByRef rKfrm As Object, Optional ByRef ProductPno As Integer = 0)
        On Error GoTo xErr
        Dim G_sql As String = String.Empty
        Dim G_rs As New ADODB.Recordset
        Dim RCounts As Integer
        Dim grows As Integer
        Dim rowValue As Integer
        Dim rowNo As Integer
        Dim ObjPro As Object = rKfrm

        '  ----------------------------------SALE VAN
        G_sql = ""
        ' Both joins are LEFT JOINs, so a product without a matching party or unit still returns a
        ' row. Prname, pcode, Unitname and Unitno then come back null, and the DBNull checks below
        ' turn them into empty cells.
        G_sql = "SELECT product.pname As Pname,product.pno1, product.pack1, product.pack2,party.pname As Prname, product.mfg," _
                & "product.Rack,product.Minimum, product.Maximum, product.PURCHASETAX, product.SALETAX," _
                & "product.groupname As GroupName, unit.Unitname,product.pno, party.pcode,Unit.Unitno" _
                & " FROM (product LEFT JOIN party ON product.company = party.pcode) LEFT JOIN Unit On" _
                & " Unit.unitno = Product.Unit where Pno1=" & ProductPno
        ' A static cursor makes RecordCount return the real number of rows instead of -1, which
        ' the test below relies on.
        G_rs.Open(G_sql, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        RCounts = G_rs.RecordCount
        ' Only the current, first record is read. If several products share the same pno1, just
        ' one row is added.
        If RCounts > 0 Then
            ' The new row's index is Rows-1 after the increment. For example, a grid with Rows=4
            ' grows to 5, and the product lands in row 4.
            ObjPro.MSHFlexGrid1.Rows = ObjPro.MSHFlexGrid1.Rows + 1
            rowValue = ObjPro.MSHFlexGrid1.Rows - 1
            rowNo = ObjPro.MSHFlexGrid1.Row


            ' Each block copies one field into a fixed column, writing an empty string for DBNull.
            ' Column order 0 to 15 must match the grid's layout.
            If Not IsDBNull(G_rs.Fields("pname").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 0) = G_rs.Fields("pname").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 0) = ""
            End If


            If Not IsDBNull(G_rs.Fields("pno").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 1) = G_rs.Fields("pno").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 1) = ""
            End If


            If Not IsDBNull(G_rs.Fields("pack1").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 2) = G_rs.Fields("pack1").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 2) = ""
            End If


            If Not IsDBNull(G_rs.Fields("pack2").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 3) = G_rs.Fields("pack2").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 3) = ""
            End If


            If Not IsDBNull(G_rs.Fields("Prname").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 4) = G_rs.Fields("Prname").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 4) = ""
            End If


            If Not IsDBNull(G_rs.Fields("mfg").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 5) = G_rs.Fields("mfg").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 5) = ""
            End If


            '7 Shelf Id
            If Not IsDBNull(G_rs.Fields("Rack").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 6) = G_rs.Fields("Rack").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 6) = ""
            End If


            '8 Min Level
            If Not IsDBNull(G_rs.Fields("Minimum").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 7) = G_rs.Fields("Minimum").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 7) = ""
            End If


            '9 MAxlvli 
            If Not IsDBNull(G_rs.Fields("Maximum").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 8) = G_rs.Fields("Maximum").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 8) = ""
            End If


            If Not IsDBNull(G_rs.Fields("PURCHASETAX").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 9) = G_rs.Fields("PURCHASETAX").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 9) = ""
            End If


            If Not IsDBNull(G_rs.Fields("SALETAX").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 10) = G_rs.Fields("SALETAX").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 10) = ""
            End If

            ' Group
            If Not IsDBNull(G_rs.Fields("GroupName").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 11) = G_rs.Fields("GroupName").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 11) = ""
            End If

            'unit
            If Not IsDBNull(G_rs.Fields("Unitname").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 12) = G_rs.Fields("Unitname").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 12) = ""
            End If


            'ProductCode1
            If Not IsDBNull(G_rs.Fields("pno1").Value) Then
                ' Column 13 holds pno1, the code this lookup is keyed on, while column 1 holds
                ' pno.
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 13) = G_rs.Fields("pno1").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 13) = ""
            End If

            'pcode
            If Not IsDBNull(G_rs.Fields("pcode").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 14) = G_rs.Fields("pcode").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 14) = ""
            End If

            'UnitNO
            If Not IsDBNull(G_rs.Fields("Unitno").Value) Then
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 15) = G_rs.Fields("Unitno").Value
            Else
                ObjPro.MSHFlexGrid1.TextMatrix(rowValue, 15) = ""
            End If
            ' Moving Row, Col and TopRow to the new row leaves it selected at column 0 and
            ' scrolled into view for editing.
            ObjPro.MSHFlexGrid1.Row = ObjPro.MSHFlexGrid1.Rows - 1
            ObjPro.MSHFlexGrid1.Col = 0
            ObjPro.MSHFlexGrid1.TopRow = ObjPro.MSHFlexGrid1.Rows - 1
        End If

        If Not G_rs Is Nothing Then G_rs.Close()

        ' This and the label update also run when no product matched, so the total still reflects
        ' the rows already present.
        ObjPro.MSHFlexGrid1.Focus()
        ' The total assumes one header row. For example, Rows=5 shows "TOTAL :4".
        grows = CInt(ObjPro.MSHFlexGrid1.Rows - 1)
        ObjPro.Label13.Text = "TOTAL :" & CStr(Val(grows))


        ' Releasing the references only clears these local variables; the form and grid keep the
        ' added row.
        ObjPro = Nothing


        G_sql = Nothing
        G_rs = Nothing
        RCounts = 0
        grows = 0
        rowValue = 0
        rowNo = 0


        Exit Sub
xErr:
        ' Execution continues after the failing statement. A failed step therefore may leave the
        ' grid with an added but partly filled row.
        Resume Next
    End Sub

#End Region

#End Region


End Module
