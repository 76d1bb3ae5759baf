' Exports rows of an MSHFlexGrid, either into a new Excel workbook or as an HTML table written to
' exhtml.htm under WArea, whose path is then passed to K_OpenInExplorer. Each routine first fixes
' the row range from Row and RowSel, then picks columns by scanning the grid. The Excel and first
' HTML routine pick columns whose row-1 cell is red; the width variant picks columns with nonzero
' width. Nothing is written when no column qualifies, and row 0 is always taken as the header.
' Every routine runs under On Error Resume Next, so a failing step is skipped and the rest still
' runs.
Imports System.Windows.Forms
Imports System.Drawing
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Math
Imports System.Data.OleDb
Imports adodb
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Converters
Imports System.Web.Script.Serialization
Imports System.Net.Http
Imports System.Security.Cryptography
Imports System.Management
Imports MANTRA.MFS100
Imports System.Data.SqlClient

Partial Module modexcel
    ''' <summary>
    ''' StRow1 and StCol1 give the sheet cell where the header row lands, and data rows follow
    ''' directly below it.
    ''' </summary>
    Public Sub CopyToExcelSelected(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)
        On Error Resume Next
        Dim RowAdj, StRow, EndRow, D As Object

        ' With a multi-row selection only the selected rows are exported, whichever way the
        ' selection was dragged. Example: Row=5, RowSel=3 gives StRow=3, EndRow=5, D=3.
        If target.Row <> target.RowSel Then
            rr = 0
            RowAdj = 1
            If target.RowSel > target.Row Then
                StRow = target.Row
                EndRow = target.RowSel
                D = EndRow - StRow + 1
            ElseIf target.Row > target.RowSel Then
                StRow = target.RowSel
                EndRow = target.Row
                D = EndRow - StRow + 1
            End If
        Else
            ' With no selection the whole grid is exported: rr=1 skips header row 0, and D becomes
            ' the total row count including the header.
            rr = 1
            RowAdj = 0
            StRow = 0
            EndRow = target.Rows
            D = EndRow - StRow
        End If

        Dim r, i, X, Y, u As Object
        Dim RowNo, C As Integer
        Dim v() As Object
        Dim VIX As Integer = -1
        Dim OBJ As Object
        Dim F As Boolean
        ' The row range must be read before this loop, because setting target.Row here overwrites
        ' the grid's current row. v collects the indexes of red columns in grid order.
        For r = 0 To (target.Cols - 1)
            target.Row = 1
            target.Col = r
            If target.CellBackColor.Equals(Color.Red) Then
                VIX = VIX + 1
                ReDim Preserve v(VIX)
                v(VIX) = r
                F = True
            End If
        Next r
        If F Then
            ' Excel is driven by late binding, so each call on OBJ and OBJSHEET is resolved at run
            ' time.
            OBJ = CreateObject("Excel.Application")
            OBJ.Workbooks.Add()
            Dim OBJSHEET = OBJ.ActiveWorkbook.Sheets(1)
            Dim FirstCol = v(0)
            Dim LastCol = v(UBound(v))
            Dim cc = UBound(v) - LBound(v) + 1
            ' Row 0 of BufX holds headers and rows 1 onward hold data; column X holds grid column
            ' v(X), and the whole block reaches the sheet in one Range assignment.
            Dim BufX(D + 1, cc + 1) As Object
            i = -1
            X = -1
            Y = 0
            u = 0
            X = -1
            Y = 0
            For C = 0 To cc - 1
                X = X + 1
                Y = v(C)
                BufX(0, X) = target.TextMatrix(0, Y)
            Next
            i = 0
            X = -1
            Y = 0
            u = 1
            ' The bound gives D passes for a selection and D-1 for the whole grid. Example: Row=3,
            ' RowSel=5 reads grid rows 3, 4, 5; with Rows=10 and no selection it reads rows 1 to
            ' 9.
            For RowNo = 0 To D - (2 - RowAdj)
                u = StRow + i + rr
                X = -1
                i = i + 1
                Y = 0
                For C = 0 To cc - 1
                    X = X + 1
                    Y = v(C)
                    ' Each cell's text is converted by GetExcelExportValue, given its header and
                    ' whether IsGridDateColumn flags the column as holding dates.
                    BufX(i, X) = GetExcelExportValue(target.TextMatrix(u, Y), target.TextMatrix(0, Y), IsGridDateColumn(target, Y, target.TextMatrix(0, Y)))
                Next
            Next
            OBJSHEET.Range(OBJSHEET.cells(StRow1, StCol1), OBJSHEET.cells(StRow1 + D + 1, StCol1 + cc)).value = VB6.CopyArray(BufX)
            For X = 0 To cc - 1
                ' Normalising starts one row below the header, so header text is left untouched.
                NormalizeExcelDataColumn(OBJSHEET, StRow1 + 1, StRow1 + D, StCol1 + X)
            Next X
            For X = 1 To cc
                ' Header styling covers the first cc sheet columns of the header row.
                With OBJSHEET.cells(StRow1, X)
                    .BorderAround(1)
                    .Font.Bold = True
                End With
            Next X

            OBJ.cells.EntireColumn.AutoFit()
            ' The title comes from Label3, either directly on the form or two container levels
            ' down when the form has a single top-level control. It goes into A1, so with the
            ' default start cell it replaces the first header.
            If target.FindForm.Controls.Count = 1 Then
                OBJ.cells(1, 1) = target.FindForm.Controls(0).Controls(0).Controls("Label3").Text
            Else
                OBJ.cells(1, 1) = target.FindForm.Controls("Label3").Text
            End If
            OBJ.cells(1, 1).Font.Bold = True
            ' Excel is left open and visible for the user; clearing the references only releases
            ' this routine's hold on it.
            OBJ.Visible = True
            OBJSHEET = Nothing
            OBJ = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Uses the same row range and red-column selection as CopyToExcelSelected, but builds an HTML
    ''' table instead of a workbook.
    ''' </summary>
    Public Sub CopyToHTMLSelected(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)
        On Error Resume Next
        Dim FileName, D, X, Y, u, i, RowShift, RowAdj, StRow, EndRow As Object
        Dim VTable() As Object
        Dim RowNo, C As Integer
        If target.Row <> target.RowSel Then
            RowShift = 0
            RowAdj = 1
            If target.RowSel > target.Row Then
                StRow = target.Row
                EndRow = target.RowSel
                D = EndRow - StRow + 1
            ElseIf target.Row > target.RowSel Then
                StRow = target.RowSel
                EndRow = target.Row
                D = EndRow - StRow + 1
            End If
        Else
            RowShift = 1
            RowAdj = 0
            StRow = 0
            EndRow = target.Rows
            D = EndRow - StRow
        End If

        Dim r As Object
        Dim v() As Object
        Dim F As Boolean
        Dim VL As Short = -1
        For r = 0 To (target.Cols - 1)
            target.Row = 1
            target.Col = r
            If target.CellBackColor.Equals(Color.Red) Then
                VL = VL + 1
                ReDim Preserve v(VL)
                v(VL) = r
                F = True
            End If
        Next r
        If F Then
            Dim FirstCol = v(0)
            Dim LastCol = v(UBound(v))
            Dim cc = UBound(v) - LBound(v) + 1
            ' VTable holds one string per HTML row. Index 0 is the opening table tag plus header
            ' cells; indexes 1 onward are data rows.
            ReDim VTable(D + 1)
            i = -1
            X = -1
            Y = 0
            u = 0
            X = -1
            Y = 0
            VTable(0) = "<TABLE Align=center CELLSPACING=0 BORDER=0 CELLPADDING=3 style=""FONT-SIZE: smaller""><tr>"
            For C = 0 To cc - 1
                X = X + 1
                Y = v(C)
                VTable(0) = VTable(0) & "<td><b>" & target.TextMatrix(0, Y) & "</b></td>"
            Next
            VTable(0) = VTable(0) & "</tr>"
            i = 0
            X = -1
            Y = 0
            u = 1
            For RowNo = 0 To D - (2 - RowAdj) 'Movement Row
                ' u maps to grid rows exactly as in the Excel export: the selected rows, or rows 1
                ' onward for the whole grid.
                u = StRow + i + RowShift
                X = -1
                i = i + 1
                Y = 0
                VTable(i) = "<tr>"

                For C = 0 To cc - 1
                    X = X + 1
                    Y = v(C)
                    VTable(i) = VTable(i) & "<td >" & target.TextMatrix(u, Y) & "</td>"
                Next
                VTable(i) = VTable(i) & "</tr>"
            Next
            ' After the loop i is the last filled row, so the closing tags are appended to it
            ' rather than stored as a separate entry.
            VTable(i) = VTable(i) & "</TABLE></FONT>"

            FileName = WArea & "/exhtml.htm"
            ' The file name and file number 1 are fixed, so each export overwrites the previous
            ' exhtml.htm. The print loop covers indexes 0 through D.
            FileOpen(1, FileName, OpenMode.Output)
            PrintLine(1, "<HTML><TITLE> Imported From DST</TITLE><BODY>")
            For r = 0 To UBound(VTable) - 1
                PrintLine(1, VTable(r))
            Next
            PrintLine(1, "</BODY></HTML>")
            FileClose(1)
            K_OpenInExplorer(FileName)
        End If
    End Sub
    ''' <summary>
    ''' Matches CopyToHTMLSelected except in how columns are chosen: any column with nonzero
    ''' ColWidth is exported. It writes to the same exhtml.htm.
    ''' </summary>
    Public Sub CopyToHTML_WIDTH(ByRef target As AxMSHierarchicalFlexGridLib.AxMSHFlexGrid, Optional ByRef StRow1 As Object = 1, Optional ByRef StCol1 As Object = 1)
        On Error Resume Next
        Dim FileName, D, X, Y, u, i, RowShift, RowAdj, StRow, EndRow As Object
        Dim VTable() As Object
        Dim RowNo, C As Integer
        If target.Row <> target.RowSel Then
            RowShift = 0
            RowAdj = 1
            If target.RowSel > target.Row Then
                StRow = target.Row
                EndRow = target.RowSel
                D = EndRow - StRow + 1
            ElseIf target.Row > target.RowSel Then
                StRow = target.RowSel
                EndRow = target.Row
                D = EndRow - StRow + 1
            End If
        Else
            RowShift = 1
            RowAdj = 0
            StRow = 0
            EndRow = target.Rows
            D = EndRow - StRow
        End If

        Dim r As Object
        Dim v() As Object
        Dim F As Boolean
        Dim VL As Short = -1
        For r = 0 To (target.Cols - 1)
            target.Row = 1
            target.Col = r
            ' Row and Col are still set for each column, but only the column width decides
            ' inclusion here.
            If target.ColWidth(r) <> 0 Then
                VL = VL + 1
                ReDim Preserve v(VL)
                v(VL) = r
                F = True
            End If
        Next r
        If F Then
            Dim FirstCol = v(0)
            Dim LastCol = v(UBound(v))
            Dim cc = UBound(v) - LBound(v) + 1
            ReDim VTable(D + 1)
            i = -1
            X = -1
            Y = 0
            u = 0
            X = -1
            Y = 0
            VTable(0) = "<TABLE Align=center CELLSPACING=0 BORDER=0 CELLPADDING=3 style=""FONT-SIZE: smaller""><tr>"
            For C = 0 To cc - 1
                X = X + 1
                Y = v(C)
                VTable(0) = VTable(0) & "<td><b>" & target.TextMatrix(0, Y) & "</b></td>"
            Next
            VTable(0) = VTable(0) & "</tr>"
            i = 0
            X = -1
            Y = 0
            u = 1
            For RowNo = 0 To D - (2 - RowAdj) 'Movement Row
                u = StRow + i + RowShift
                X = -1
                i = i + 1
                Y = 0
                VTable(i) = "<tr>"

                For C = 0 To cc - 1
                    X = X + 1
                    Y = v(C)
                    VTable(i) = VTable(i) & "<td >" & target.TextMatrix(u, Y) & "</td>"
                Next
                VTable(i) = VTable(i) & "</tr>"
            Next
            VTable(i) = VTable(i) & "</TABLE></FONT>"

            ' Because the path is the same as in CopyToHTMLSelected, whichever export runs last
            ' determines what the file holds.
            FileName = WArea & "/exhtml.htm"
            FileOpen(1, FileName, OpenMode.Output)
            PrintLine(1, "<HTML><TITLE> Imported From DST</TITLE><BODY>")
            For r = 0 To UBound(VTable) - 1
                PrintLine(1, VTable(r))
            Next
            PrintLine(1, "</BODY></HTML>")
            FileClose(1)
            K_OpenInExplorer(FileName)
        End If
    End Sub
End Module
