' Query and grid-filling code shared by the maker's report libraries that the report windows call
' (PmsEssReportNet.ReportEssNet here; PmsSmEssNet, PmsMGTReportNet4, PmsEssReport2Net, PmsEssacNet and
' PmsEssReportMNet4v2 are to use it the same way). It does what the in-tree reports do (Module3.43
' TrailBalanceAllWithGroup, Module2.74 RG_SaleReportBillWise_Multi): ask the period, push the report's
' entry onto DispRecord, query the company file over ADODB and fill the report window's grid.
'
' Use (from a library file in Namespace Global.<dll>, qualify with Global.ELDETRO.; PmsEssReportNet.vb is the model):
'   1. Describe each report once:
'        Dim def = Global.ELDETRO.ReportLibraryCore.DefineReport("Bill Wise Sale Report All",
'            "SELECT sale.invno, sale.invdate, party.pname, sale.gross FROM sale LEFT JOIN party ON sale.pcode = party.pcode" &
'            " WHERE sale.invdate BETWEEN ? AND ? ORDER BY sale.invdate", "FT", "Inv No|Date|Party|Amount", "1200|1100|3000|1400", "3")
'      The SQL is the program's own Jet SQL; each ? is bound in order as an ADODB Command parameter, one letter
'      of the parameter kinds per ?: F = period start, T = period end, N = period end + 1 day (for "< ?"),
'      A, B, C = period end less 31, 61, 91 days (a bill dated after A is 0-30 days old, after B 31-60,
'      after C 61-90); P, Q = period start and end less one year (the same period last year).
'      Headings and widths are "|"-separated (no headings: the query's field names); the
'      last argument lists the columns (0-based, comma-separated) summed into a closing "Total" row.
'   2. In the library method the window calls, with the callers' shape
'        Return Global.ELDETRO.ReportLibraryCore.RunReport(def, myform, constring, UseReportDateUniv, cddt1, cddt2, DispStack, DispRecord, LoginOperator)
'      It returns the ListDictionary the callers read: "1" the new DispStack, "2" DispRecord (Nothing when the
'      period dialog is cancelled). The entry pushed is "<title>|PMS|3": slot 1 the window, 2 the connection
'      string, 3 and 4 the period, 5 the operator; the callers read the period back from slots 3 and 4.
'   3. The stack browser (PmsUtl.UpLoadStack) redraws a popped entry through a method that takes the slots:
'        Return Global.ELDETRO.ReportLibraryCore.ReplayReport(def, slot1, slot2, slot3, slot4)
'      redraws without pushing. QueryRows and ExecuteSql run other parameterised SQL (e.g. to fill a temp table).
'   The grid is the window's MSHFlexGrid1 (Form11New, Form11, Extra1New, Form111New) or its DataGridView dg
'   (pmsdisplayRNew, pmsdisplayMfgNew).

''' <summary>One report: its title, its parameterised SQL, its headings and widths, and the columns it totals.</summary>
Friend NotInheritable Class ReportDefinition
    Public Title As String = ""
    Public Sql As String = ""
    Public ParamKinds As String = ""
    Public Headings() As String = {}
    Public Widths() As Integer = {}
    Public TotalCols() As Integer = {}
End Class

Friend Module ReportLibraryCore

    Friend Function DefineReport(ByVal title As String, ByVal sql As String, ByVal paramKinds As String, ByVal headings As String, ByVal widths As String, Optional ByVal totalCols As String = "") As ReportDefinition
        Dim def As New ReportDefinition
        def.Title = title
        def.Sql = sql
        def.ParamKinds = paramKinds
        If headings <> "" Then def.Headings = headings.Split("|"c)
        If widths <> "" Then def.Widths = Array.ConvertAll(widths.Split("|"c), Function(w) CInt(Val(w)))
        If totalCols <> "" Then def.TotalCols = Array.ConvertAll(totalCols.Split(","c), Function(c) CInt(Val(c)))
        Return def
    End Function

    ''' <summary>
    ''' Runs a report the way the in-tree reports do: the period from the caller when the universal report
    ''' date is on and set, else from the date dialog; the entry pushed onto DispRecord; the grid filled.
    ''' </summary>
    Friend Function RunReport(ByVal def As ReportDefinition, ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String) As Object
        Dim fromDate As Date = cddt1
        Dim toDate As Date = cddt2
        If def.ParamKinds <> "" AndAlso (UseReportDateUniv = False OrElse cddt1 = Date.MinValue OrElse cddt2 = Date.MinValue) Then
            ' A dialog result of 5 ends the report with no output, as in the in-tree reports.
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Return Nothing
            fromDate = pms.cdt1
            toDate = pms.cdt2
        End If
        If DispStack Is Nothing Then DispStack = -1
        DispStack = CInt(DispStack) + 1
        DispRecord(DispStack, 0) = def.Title & "|PMS|3"
        DispRecord(DispStack, 1) = myform
        DispRecord(DispStack, 2) = constring
        DispRecord(DispStack, 3) = fromDate
        DispRecord(DispStack, 4) = toDate
        DispRecord(DispStack, 5) = LoginOperator
        ShowReport(def, myform, constring, fromDate, toDate)
        Dim result As New Specialized.ListDictionary
        result.Add("1", DispStack)
        result.Add("2", DispRecord)
        Return result
    End Function

    ''' <summary>Redraws a report from the slots of its DispRecord entry (window, connection, from, to) without pushing.</summary>
    Friend Function ReplayReport(ByVal def As ReportDefinition, ByVal myform As Object, ByVal constring As Object, ByVal fromDate As Object, ByVal toDate As Object) As Object
        Dim d1 As Date = If(IsDate(fromDate), CDate(fromDate), pms.cdt1)
        Dim d2 As Date = If(IsDate(toDate), CDate(toDate), pms.cdt2)
        ShowReport(def, myform, CStr(constring), d1, d2)
        Return True
    End Function

    ''' <summary>Queries the report and fills the window: caption in Label3 (where the window has one) and the grid.</summary>
    Friend Sub ShowReport(ByVal def As ReportDefinition, ByVal myform As Object, ByVal constring As String, ByVal fromDate As Date, ByVal toDate As Date)
        Dim names As New List(Of String)
        Dim rows As List(Of Object()) = QueryRows(constring, def.Sql, ParamValues(def.ParamKinds, fromDate, toDate), names)
        Dim headings() As String = If(def.Headings.Length > 0, def.Headings, names.ToArray())
        Dim caption As String = def.Title
        If def.ParamKinds <> "" Then caption &= " From : " & Format(fromDate, "dd/MM/yy") & " To " & Format(toDate, "dd/MM/yy")
        Try
            myform.Label3.Text = caption
        Catch ex As Exception
            ' Not every report window has the caption label.
        End Try
        FillReportGrid(myform, headings, def.Widths, rows, def.TotalCols)
    End Sub

    Friend Function ParamValues(ByVal kinds As String, ByVal fromDate As Date, ByVal toDate As Date) As List(Of Object)
        Dim values As New List(Of Object)
        For Each k As Char In kinds.ToUpperInvariant()
            Select Case k
                Case "F"c : values.Add(fromDate.Date)
                Case "T"c : values.Add(toDate.Date)
                Case "N"c : values.Add(toDate.Date.AddDays(1))
                Case "A"c : values.Add(toDate.Date.AddDays(-31))
                Case "B"c : values.Add(toDate.Date.AddDays(-61))
                Case "C"c : values.Add(toDate.Date.AddDays(-91))
                Case "P"c : values.Add(fromDate.Date.AddYears(-1))
                Case "Q"c : values.Add(toDate.Date.AddYears(-1))
            End Select
        Next
        Return values
    End Function

    ''' <summary>Runs SQL with ? markers bound in order to values (ADODB Command parameters); returns the rows and, in names, the field names.</summary>
    Friend Function QueryRows(ByVal constring As String, ByVal sql As String, ByVal values As IList(Of Object), Optional ByVal names As List(Of String) = Nothing) As List(Of Object())
        Dim rows As New List(Of Object())
        Dim cn As New ADODB.Connection
        cn.Open(constring)
        Try
            Dim rs As ADODB.Recordset = NewCommand(cn, sql, values).Execute()
            If names IsNot Nothing Then
                For f As Integer = 0 To rs.Fields.Count - 1
                    names.Add(rs.Fields(f).Name)
                Next
            End If
            Do While Not rs.EOF
                Dim row(rs.Fields.Count - 1) As Object
                For f As Integer = 0 To rs.Fields.Count - 1
                    row(f) = rs.Fields(f).Value
                Next
                rows.Add(row)
                rs.MoveNext()
            Loop
            rs.Close()
        Finally
            cn.Close()
        End Try
        Return rows
    End Function

    ''' <summary>Runs a statement that returns no rows (DELETE, INSERT …) with its ? markers bound in order to values.</summary>
    Friend Sub ExecuteSql(ByVal constring As String, ByVal sql As String, ByVal values As IList(Of Object))
        Dim cn As New ADODB.Connection
        cn.Open(constring)
        Try
            NewCommand(cn, sql, values).Execute()
        Finally
            cn.Close()
        End Try
    End Sub

    Private Function NewCommand(ByVal cn As ADODB.Connection, ByVal sql As String, ByVal values As IList(Of Object)) As ADODB.Command
        Dim cmd As New ADODB.Command
        cmd.ActiveConnection = cn
        cmd.CommandText = sql
        Dim i As Integer = 0
        For Each v As Object In values
            i += 1
            If TypeOf v Is Date Then
                cmd.Parameters.Append(cmd.CreateParameter("p" & i, ADODB.DataTypeEnum.adDate, ADODB.ParameterDirectionEnum.adParamInput, 0, v))
            ElseIf TypeOf v Is String Then
                cmd.Parameters.Append(cmd.CreateParameter("p" & i, ADODB.DataTypeEnum.adVarWChar, ADODB.ParameterDirectionEnum.adParamInput, Math.Max(1, Len(v)), v))
            Else
                cmd.Parameters.Append(cmd.CreateParameter("p" & i, ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, 0, v))
            End If
        Next
        Return cmd
    End Function

    ''' <summary>Text of one cell as the reports show it: dates dd/MM/yyyy, fractional numbers with two decimals, null blank.</summary>
    Friend Function ReportCellText(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        If TypeOf v Is Date Then Return Format(CDate(v), "dd/MM/yyyy")
        If TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then Return Format(CDbl(v), "0.00")
        Return CStr(v)
    End Function

    ''' <summary>Fills the window's grid: its MSHFlexGrid1, or its DataGridView dg.</summary>
    Friend Sub FillReportGrid(ByVal myform As Object, ByVal headings() As String, ByVal widths() As Integer, ByVal rows As List(Of Object()), ByVal totalCols() As Integer)
        Dim cells As List(Of String()) = ReportGridCells(headings.Length, rows, totalCols)
        Dim grid As Object = Nothing
        Try
            grid = myform.MSHFlexGrid1
        Catch ex As Exception
            grid = Nothing
        End Try
        If grid IsNot Nothing Then
            FillFlexGrid(grid, headings, widths, cells)
            Return
        End If
        Dim dg As DataGridView = Nothing
        Try
            dg = TryCast(myform.dg, DataGridView)
        Catch ex As Exception
            dg = Nothing
        End Try
        If dg IsNot Nothing Then FillDataGridView(dg, headings, widths, cells)
    End Sub

    ''' <summary>The rows as text, plus a closing "Total" row when columns are totalled.</summary>
    Friend Function ReportGridCells(ByVal colCount As Integer, ByVal rows As List(Of Object()), ByVal totalCols() As Integer) As List(Of String())
        Dim cells As New List(Of String())
        Dim totals(colCount - 1) As Double
        For Each r As Object() In rows
            Dim line(colCount - 1) As String
            For c As Integer = 0 To colCount - 1
                If c < r.Length Then line(c) = ReportCellText(r(c))
                If c < r.Length AndAlso Array.IndexOf(totalCols, c) >= 0 AndAlso IsNumeric(r(c)) Then totals(c) += CDbl(r(c))
            Next
            cells.Add(line)
        Next
        If totalCols.Length > 0 AndAlso rows.Count > 0 Then
            Dim line(colCount - 1) As String
            line(0) = "Total"
            For Each c As Integer In totalCols
                If c > 0 AndAlso c < colCount Then line(c) = Format(totals(c), "0.00")
            Next
            cells.Add(line)
        End If
        Return cells
    End Function

    Friend Sub FillFlexGrid(ByVal grid As Object, ByVal headings() As String, ByVal widths() As Integer, ByVal cells As List(Of String()))
        grid.Rows = Math.Max(2, cells.Count + 1)
        grid.Cols = Math.Max(1, headings.Length)
        grid.FixedRows = 1
        grid.FixedCols = 0
        For c As Integer = 0 To headings.Length - 1
            grid.set_TextMatrix(0, c, headings(c))
            grid.set_ColWidth(c, If(c < widths.Length, widths(c), 1500))
        Next
        For r As Integer = 0 To cells.Count - 1
            For c As Integer = 0 To headings.Length - 1
                grid.set_TextMatrix(r + 1, c, If(cells(r)(c), ""))
            Next
        Next
    End Sub

    Friend Sub FillDataGridView(ByVal dg As DataGridView, ByVal headings() As String, ByVal widths() As Integer, ByVal cells As List(Of String()))
        dg.DataSource = Nothing
        dg.Rows.Clear()
        dg.Columns.Clear()
        For c As Integer = 0 To headings.Length - 1
            Dim i As Integer = dg.Columns.Add("c" & c, headings(c))
            ' Widths are in twips, as for the flex grid (15 twips a pixel).
            dg.Columns(i).Width = Math.Max(40, If(c < widths.Length, widths(c), 1500) \ 15)
        Next
        For Each line As String() In cells
            dg.Rows.Add(CType(line, Object()))
        Next
    End Sub

End Module
