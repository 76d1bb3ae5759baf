' Fills a product selection grid in one of two ways, chosen by Shift. Shift 0 queries products for
' the companies listed in BillCompSelect and binds the grid to the recordset. Shift 1 rebuilds the
' grid from cached clip text held in the pms globals. That cache can first be refreshed from the
' ProdSelection table. The grid's Tag keeps the query text, and column 13's ColData value 120 is a
' flag that Shift 1 carries over when it rebuilds the grid.
Option Strict Off
Option Explicit On
Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports MANTRA.MFS100
Imports Word = Microsoft.Office.Interop.Word
Imports pmsCommonNet4v2.FuncCommon
Imports System.String
Partial Module ModFunctions
    Function Sk_ResetSelectionWndUnv_BillSeries(ByRef Shift As Object, ByRef KeyCode As Object, ByRef P_Tgt As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, ByRef BillCompSelect As Object) As Object
        ' Every failing step, including a failed query or grid call, is skipped silently, and
        ' execution goes on to the next line.
        On Error Resume Next
        Dim I, k As Object
        Dim b As ADODB.Recordset = New ADODB.Recordset
        Dim RSTMP_PRSD As ADODB.Recordset = New ADODB.Recordset
        Dim h, j, m, CMDTEXT As Object
        Dim T, Msg, str_Renamed As Object, C, toStr, R, TXT1, TXT2, SrchCol1, SrchCol, CMDT As Object
        Dim TXT0, TXT3, tmpproduct As Object
        Dim L, S As Object
        Dim AILike, OQRY, Pos2, STR_PRSD, Pos, TmpAiLike, CacpCond As Object
        Dim FSORT, FSEARCH1, FSEARCH, v2, v1, RSO As Object
        ' Shift 0 runs a filtered query and Shift 1 restores the full cached list. Any other value
        ' does nothing, so the function returns Nothing.
        If Shift = 0 Then
            If BillCompSelect <> "" Then
                CacpCond = BillCompSelect
            End If
            OQRY = 0
            TmpAiLike = P_Tgt.Text
            SrchCol = P_Tgt.Col
            CMDT = P_Tgt.Tag
            Pos2 = P_Tgt.Cols - 1
            OQRY = 0
            STR_PRSD = "Select Count(ProdCompdetail.Compno) From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno Where ProdCompdetail.Pno = Product.Pno1"

            ' BillCompSelect is pasted as-is into the IN list, so it must already be a
            ' comma-separated list of company codes. COMPOSITION wraps, in iif, a correlated count
            ' of each product's ProdCompdetail rows that join to Comp.
            CMDT = "SELECT product.Pno1,product.pname,product.Pno,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING,party.pname,product.groupname,Product.Purchasetax As Ptax,Product.Saletax As Stax,Product.Pack1,Product.Pack2,Product.Purchaserate,Product.Salerate,Product.Mrp,iif((" & STR_PRSD & ")<>null,(" & STR_PRSD & "),0) As COMPOSITION FROM product LEFT JOIN party ON product.company = party.pcode where product.company in (" & LTrim(RTrim(CacpCond)) & ") Order By product.pname"
            If LTrim(RTrim(CMDT)) <> "" Then
                ' L gets the SQL expression for search columns 0 to 7. For any other column it
                ' stays empty.
                If P_Tgt.Col = 0 Then
                    L = "product.Pno1"
                End If
                If P_Tgt.Col = 1 Then
                    L = "product.pname"
                End If
                If P_Tgt.Col = 2 Then
                    L = "product.Pno"
                End If
                If P_Tgt.Col = 3 Then
                    L = "Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2)))"
                End If
                If P_Tgt.Col = 4 Then
                    L = "Party.Pname"
                End If
                If P_Tgt.Col = 5 Then
                    L = "product.groupname"
                End If
                If P_Tgt.Col = 6 Then
                    L = "Product.Purchasetax"
                End If
                If P_Tgt.Col = 7 Then
                    L = "Product.Saletax"
                End If
                Dim try11 As Object() = New Object(Pos2) {}
                Dim try21 As Object() = New Object(Pos2) {}
                Dim try31 As Object() = New Object(Pos2) {}
                Dim try41 As Object() = New Object(Pos2) {}

                P_Tgt.Clear()
                P_Tgt.Rows = 2
                P_Tgt.FixedRows = 1
                P_Tgt.FixedCols = 0
                ' ADO cursor type 2 is adOpenDynamic and lock -1 is adLockUnspecified. Only a
                ' non-empty recordset is bound. On EOF the grid keeps the two blank rows set
                ' above.
                b.Open(CMDT, pms.G_Con, 2, -1)
                If Not b.EOF Then
                    P_Tgt.Recordset = b
                    FSEARCH = 5
                End If
                b.Close()
                ' OQRY is reset to 0 just above, so this path stores the query in Tag.
                If OQRY = 0 Then
                    Sk_ResetSelectionWndUnv_BillSeries = TXT1
                    P_Tgt.Tag = CMDT
                Else
                    Sk_ResetSelectionWndUnv_BillSeries = TXT1 & "::" & "0"
                    P_Tgt.set_ColData(13, 120)
                End If
                ' Only columns 0 to 12 are reset. Column 13 keeps its ColData, so the 120 flag
                ' survives.
                For j = 0 To P_Tgt.Cols - 1
                    If j < 13 Then
                        P_Tgt.set_ColData(j, 0)
                    End If
                Next j
                P_Tgt.Col = SrchCol
                P_Tgt.Row = 1
                ' OLE colour &HFF00 is pure green and marks the search cell in row 1.
                P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
                P_Tgt.Focus()
            End If
        ElseIf Shift = 1 Then
            OQRY = 0
            TmpAiLike = P_Tgt.Text
            SrchCol = P_Tgt.Col
            CMDT = P_Tgt.Tag
            Pos2 = P_Tgt.Cols - 1
            OQRY = 0
            SrchCol = P_Tgt.Col
            CMDT = P_Tgt.Tag
            Pos2 = P_Tgt.Cols - 1
            OQRY = 0
            STR_PRSD = "Select Count(ProdCompdetail.Compno) From ProdCompdetail INNER JOIN [Comp] On ProdCompdetail.Compno = [Comp].Compno Where ProdCompdetail.Pno = Product.Pno1"
            CMDT = "SELECT product.Pno1,product.pname,product.Pno,Ltrim(Rtrim(Str(Product.pack1))) + ' X ' + Ltrim(Rtrim(Str(Product.Pack2))) AS PACKING,party.pname,product.groupname,Product.Purchasetax As Ptax,Product.Saletax As Stax,Product.Pack1,Product.Pack2,Product.Purchaserate,Product.Salerate,Product.Mrp,iif((" & STR_PRSD & ")<>null,(" & STR_PRSD & "),0) As COMPOSITION FROM product LEFT JOIN party ON product.company = party.pcode Order By product.pname"
            ' Cursor type 3 (adOpenStatic) makes RecordCount reliable. Only the first row is read.
            ' When the table is off or its ProductStr is empty, the earlier cached values in the
            ' pms globals are used unchanged.
            If pms.G_PRODSELECTIONTABLE = True Then
                b.Open("Select * From ProdSelection", pms.G_Con, 3, -1)
                RSO = b.RecordCount
                If RSO > 0 Then
                    If b.Fields("ProductStr").Value <> "" Then
                        pms.G_PRODUCTSTR = b.Fields("ProductStr").Value
                        pms.G_PRSDCOUNT = b.Fields("ProdCount").Value
                    End If
                End If
                b.Close()
            End If
            ' The grid stays hidden while it is rebuilt and becomes visible again only at the end.
            P_Tgt.Visible = False
            C = P_Tgt.Row
            str_Renamed = P_Tgt.get_TextMatrix(C, 1)
            ' This remembers the column-13 flag before Clear erases it, so that it can be put back
            ' later.
            If P_Tgt.get_ColData(13) = "120" Then
                OQRY = 5
            End If
            Dim try11 As Object() = New Object(Pos2) {}
            Dim try21 As Object() = New Object(Pos2) {}
            Dim try31 As Object() = New Object(Pos2) {}
            Dim try41 As Object() = New Object(Pos2) {}

            ' Header captions, widths and alignments are saved before Clear and the column change.
            ' The arrays are sized to the old column count, Pos2 + 1.
            For j = 0 To P_Tgt.Cols - 1
                try11(j) = P_Tgt.get_TextMatrix(0, j)
                try21(j) = P_Tgt.get_ColWidth(j)
                try31(j) = P_Tgt.get_ColAlignment(j)
                try41(j) = P_Tgt.get_ColAlignmentFixed(j)
            Next j
            P_Tgt.Clear()
            ' The whole grid, rows 0 to G_PRSDCOUNT-1 and columns 0 to 13, is selected with no
            ' fixed rows. Assigning Clip then pastes tab-separated fields and
            ' carriage-return-separated rows into it, starting at row 0.
            P_Tgt.Rows = pms.G_PRSDCOUNT
            P_Tgt.Cols = 14
            P_Tgt.FixedRows = 0
            P_Tgt.FixedCols = 0
            P_Tgt.Row = 0
            P_Tgt.Col = 0
            P_Tgt.RowSel = P_Tgt.Rows - 1
            P_Tgt.ColSel = P_Tgt.Cols - 1
            P_Tgt.Clip = pms.G_PRODUCTSTR
            ' A blank row is appended and moved to the top so that it can become the fixed header.
            ' For example, 50 cached rows become 51, with the data in rows 1 to 50.
            P_Tgt.Rows = P_Tgt.Rows + 1
            P_Tgt.set_RowPosition(P_Tgt.Rows - 1, 0)
            P_Tgt.FixedRows = 1
            P_Tgt.Row = 1
            P_Tgt.Col = 0
            For j = 0 To P_Tgt.Cols - 1
                ' These loops put back the saved header text and layout over the 14 new columns.
                P_Tgt.set_TextMatrix(0, j, try11(j))
                P_Tgt.set_ColWidth(j, try21(j))
                P_Tgt.set_ColAlignment(j, try31(j))
                P_Tgt.set_ColAlignmentFixed(j, try41(j))
            Next j
            Sk_ResetSelectionWndUnv_BillSeries = ""
            P_Tgt.Row = 1
            P_Tgt.Col = 0
            ' &H80000005 is the system window-background colour. It clears any highlight left at
            ' row 1, column 0 before the search column is marked green.
            P_Tgt.CellBackColor = ColorTranslator.FromOle(&H80000005)
            ' The flag is restored only if it was set before the reload. Column 13 then also gets
            ' a width of 1500.
            If Val(OQRY) > 0 Then
                P_Tgt.set_ColData(13, 120)
                P_Tgt.set_ColWidth(13, 1500)
            End If
            For j = 0 To P_Tgt.Cols - 1
                If j < 13 Then
                    P_Tgt.set_ColData(j, 0)
                End If
            Next j
            ' Tag now holds the unfiltered query, without the company condition.
            P_Tgt.Tag = CMDT
            P_Tgt.Col = SrchCol
            P_Tgt.Row = 1
            P_Tgt.CellBackColor = ColorTranslator.FromOle(&HFF00)
            ' The column-1 text captured from the row that was selected before the rebuild is
            ' passed in here.
            PmsUtl.SK_Resetgridtext(P_Tgt, str_Renamed, 0, 0)
            P_Tgt.Visible = True
            P_Tgt.Focus()
        End If
    End Function

End Module
