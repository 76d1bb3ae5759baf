Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
Partial Module ModChartGrid
    ''' <summary>
    ''' Inserts an empty row next to row indk: below it when Below is True, above it otherwise.
    ''' CopyRow copies the text of row indk into the new row. BColor (an OLE colour) paints the
    ''' new row's cells. FStotal = 1 (menu use) moves the cursor to the new row.
    ''' </summary>
    Public Sub InsertRowK(ByRef target As AxMSHFlexGrid, ByRef indk As Integer, Optional ByRef Below As Boolean = True, Optional ByRef CopyRow As Boolean = False, Optional ByRef BColor As Object = Nothing, Optional ByRef FStotal As Object = 0)
        On Error Resume Next
        Dim NewRow, COL As Integer
        Dim CurCol As Integer = target.Col
        If indk < 0 Then indk = 0
        NewRow = If(Below, indk + 1, indk)
        If NewRow < target.FixedRows Then NewRow = target.FixedRows
        If NewRow > target.Rows Then NewRow = target.Rows
        target.AddItem("", NewRow)
        For COL = 0 To target.Cols - 1
            If CopyRow Then
                target.TextMatrix(NewRow, COL) = target.TextMatrix(If(Below, indk, indk + 1), COL)
            End If
            If Not IsNothing(BColor) Then
                target.Row = NewRow
                target.Col = COL
                target.CellBackColor = System.Drawing.ColorTranslator.FromOle(CInt(BColor))
            End If
        Next
        If FStotal = 1 Then
            target.Row = NewRow
            target.Col = CurCol
            target.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens an empty column right of column indk, moving the later columns one place right.
    ''' Caption goes into the header row; BColor (an OLE colour) paints the new column.
    ''' FStotal = 1 (menu use) moves the cursor to the new column.
    ''' </summary>
    Public Sub InsertColK(ByRef target As AxMSHFlexGrid, ByRef indk As Integer, Optional ByRef Caption As String = "", Optional ByRef BColor As Object = Nothing, Optional ByRef FStotal As Object = 0)
        On Error Resume Next
        Dim Row, COL As Integer
        Dim NewCol As Integer = indk + 1
        If NewCol < target.FixedCols Then NewCol = target.FixedCols
        target.Cols = target.Cols + 1
        For COL = target.Cols - 1 To NewCol + 1 Step -1
            target.ColWidth(COL) = target.ColWidth(COL - 1)
            For Row = 0 To target.Rows - 1
                target.TextMatrix(Row, COL) = target.TextMatrix(Row, COL - 1)
            Next
        Next
        For Row = 0 To target.Rows - 1
            target.TextMatrix(Row, NewCol) = ""
        Next
        If target.Rows > 0 Then target.TextMatrix(0, NewCol) = Caption
        If Not IsNothing(BColor) Then
            For Row = target.FixedRows To target.Rows - 1
                target.Row = Row
                target.Col = NewCol
                target.CellBackColor = System.Drawing.ColorTranslator.FromOle(CInt(BColor))
            Next
        End If
        If FStotal = 1 Then
            target.Col = NewCol
            target.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Row counterpart of RemoveColK: the rows below indk move up one place; with FStotal = 1 the
    ''' now unused last row is dropped.
    ''' </summary>
    Public Sub RemoveRowK(ByRef target As AxMSHFlexGrid, ByRef indk As Integer, Optional ByRef FStotal As Object = 0)
        On Error Resume Next
        Dim Row, COL As Integer
        Dim CurRow As Integer = target.Row
        If indk < target.FixedRows Then Exit Sub
        For Row = indk To target.Rows - 2
            For COL = 0 To target.Cols - 1
                target.TextMatrix(Row, COL) = target.TextMatrix(Row + 1, COL)
            Next
        Next
        If FStotal = 1 Then
            If target.Rows - 1 > target.FixedRows Then
                target.Rows = target.Rows - 1
            Else
                For COL = 0 To target.Cols - 1
                    target.TextMatrix(target.Rows - 1, COL) = ""
                Next
            End If
            target.Row = If(CurRow > target.Rows - 1, target.Rows - 1, CurRow)
            target.Focus()
        End If
    End Sub
End Module
