Option Strict Off
Option Explicit On

Imports AxMSHierarchicalFlexGridLib
''' <summary>
''' The shared option/selection dialog filled by Sk_ModCusparty.Sk_LoadCusparty. Space or a
''' click in the tick column ticks a row, a double click ticks and, in a one-row grid, accepts;
''' letters jump to the next row whose first column starts with them; Enter or Accept accepts
''' (cbCheckReject checked), Escape or Cancel leaves it unchecked.
''' </summary>
Partial Class SK_FrmCusparty
    Inherits System.Windows.Forms.Form

    ' PMS Memory (PmsMemoryCuspartyIntegration): remembered selections for report callers.
    Friend PmsMemoryEnabled As Boolean
    Friend PmsMemoryOpeningPath As String = String.Empty
    Friend PmsMemoryAutoReplay As PmsMemoryAutoReplayController

    Private totalOn(3) As Boolean
    Private totalTickedOnly(3) As Boolean
    Private totalCol(3) As Integer
    Private totalDecimal(3) As Boolean

    Private Class EditColumn
        Public Col As Integer
        Public LimitCol As Integer
        Public NotGreater As Boolean
        Public Decimals As Boolean
    End Class
    Private ReadOnly editColumns As New List(Of EditColumn)
    Private limitValues As New Dictionary(Of String, Double)

    Private searchText As String = String.Empty
    Private searchTime As Date = Date.MinValue

    Private ReadOnly Property Grids As AxMSHFlexGrid()
        Get
            Return New AxMSHFlexGrid() {MSHFlexGrid1, MSHFlexGrid2, MSHFlexGrid3, MSHFlexGrid4}
        End Get
    End Property

    Friend Sub SetTotals(ByVal onFlags() As Object, ByVal tickedOnly() As Object, ByVal columns() As Object)
        For i As Integer = 0 To 3
            totalOn(i) = CBool(If(onFlags(i), False))
            totalTickedOnly(i) = Val(Sk_ModCusparty.CusText(tickedOnly(i))) = 1
            Dim spec() As String = (Sk_ModCusparty.CusText(columns(i)) & ":N").Split(":"c)
            totalCol(i) = CInt(Val(spec(0)))
            totalDecimal(i) = spec(1).Trim().ToUpper() = "F"
        Next
        ShowTotals()
    End Sub

    Friend Sub SetEditColumns(ByVal cols As Object, ByVal limits As Object, ByVal rules As Object, ByVal kinds As Object)
        editColumns.Clear()
        limitValues.Clear()
        If cols Is Nothing OrElse Not IsArray(cols) Then Exit Sub
        For k As Integer = LBound(cols) To UBound(cols)
            If Val(Sk_ModCusparty.CusText(cols(k))) <= 0 Then Continue For
            Dim ec As New EditColumn
            ec.Col = CInt(Val(cols(k)))
            ec.LimitCol = If(IsArray(limits) AndAlso k <= UBound(limits), CInt(Val(Sk_ModCusparty.CusText(limits(k)))), 0)
            ec.NotGreater = IsArray(rules) AndAlso k <= UBound(rules) AndAlso Sk_ModCusparty.CusText(rules(k)).ToUpper() = "NG"
            ec.Decimals = Not (IsArray(kinds) AndAlso k <= UBound(kinds) AndAlso Sk_ModCusparty.CusText(kinds(k)).ToUpper() = "OI")
            editColumns.Add(ec)
            ' The bound is what the limit column held when the list was loaded.
            If ec.NotGreater AndAlso ec.LimitCol > 0 AndAlso ec.LimitCol < MSHFlexGrid1.Cols Then
                For r As Integer = 1 To MSHFlexGrid1.Rows - 1
                    limitValues(r & ":" & ec.Col) = Val(MSHFlexGrid1.TextMatrix(r, ec.LimitCol))
                Next
            End If
        Next
    End Sub

    ''' <summary>Grid 1 takes the whole width when no other grid is shown.</summary>
    Friend Sub ArrangeGrids()
        Dim side As Boolean = MSHFlexGrid2.Visible Or MSHFlexGrid3.Visible Or MSHFlexGrid4.Visible
        MSHFlexGrid1.Width = If(side, 560, Me.ClientSize.Width - 16)
        MSHFlexGrid1.Visible = True
    End Sub

    Private Sub ShowTotals()
        Dim parts As New List(Of String)
        For i As Integer = 0 To 3
            If Not totalOn(i) Then Continue For
            Dim g As AxMSHFlexGrid = Grids(i)
            If totalCol(i) < 0 OrElse totalCol(i) >= g.Cols Then Continue For
            Dim sum As Double = 0
            For r As Integer = 1 To g.Rows - 1
                If Not totalTickedOnly(i) OrElse g.TextMatrix(r, Sk_ModCusparty.CusTickCol) = "1" Then sum += Val(g.TextMatrix(r, totalCol(i)))
            Next
            parts.Add("Total: " & If(totalDecimal(i), Format(sum, "0.00"), Format(sum, "0")))
        Next
        lblTotal.Text = String.Join("   ", parts.ToArray())
    End Sub

    Private Sub ToggleRow(ByVal grid As AxMSHFlexGrid, ByVal row As Integer)
        If row < 1 OrElse row >= grid.Rows Then Exit Sub
        Sk_ModCusparty.Sk_SetCuspartyTick(grid, row, grid.TextMatrix(row, Sk_ModCusparty.CusTickCol) <> "1")
        ShowTotals()
    End Sub

    ''' <summary>Accepts the dialog; a one-row grid with nothing ticked takes its current row.</summary>
    Friend Sub AcceptSelection()
        If Not Command1.Enabled Then Exit Sub
        For Each g As AxMSHFlexGrid In Grids
            If g.Visible AndAlso Val(g.Tag) = 2 AndAlso g.Rows > 1 AndAlso Sk_ModCusparty.Sk_GetCuspartyGridStatus(g) = "" AndAlso g.Row >= 1 Then
                Sk_ModCusparty.Sk_SetCuspartyTick(g, g.Row, True)
            End If
        Next
        cbCheckReject.Checked = True
        PmsMemoryCuspartyIntegration.RememberAccepted(Me)
        PmsMemoryCuspartyIntegration.DisposeAutoReplay(Me)
        Me.DialogResult = DialogResult.OK
        Me.Hide()
    End Sub

    Private Sub CancelSelection()
        PmsMemoryCuspartyIntegration.DisposeAutoReplay(Me)
        cbCheckReject.Checked = False
        Me.DialogResult = DialogResult.Cancel
        Me.Hide()
    End Sub

    ''' <summary>Run by a PMS Memory green replay: accepts the remembered selection.</summary>
    Friend Sub PmsMemoryTryAutoAccept()
        If Me.Visible AndAlso Command1.Enabled Then AcceptSelection()
    End Sub

    Private Sub SK_FrmCusparty_VisibleChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.VisibleChanged
        ' Runs each time the form is shown; a hidden form can be shown again.
        If Not Me.Visible Then Exit Sub
        PmsMemoryCuspartyIntegration.PrepareVisible(Me)
        ShowTotals()
        PmsMemoryCuspartyIntegration.BeginAutoReplay(Me)
        MSHFlexGrid1.Focus()
    End Sub

    Private Sub SK_FrmCusparty_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        PmsMemoryCuspartyIntegration.DisposeAutoReplay(Me)
    End Sub

    Private Sub SK_FrmCusparty_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            e.Handled = True
            CancelSelection()
        End If
    End Sub

    Private Sub Command1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command1.Click
        AcceptSelection()
    End Sub

    Private Sub Command2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Command2.Click
        CancelSelection()
    End Sub

    Private Sub Grid_KeyDownEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent, MSHFlexGrid2.KeyDownEvent, MSHFlexGrid3.KeyDownEvent, MSHFlexGrid4.KeyDownEvent
        If eventArgs.keyCode = Keys.Return Then AcceptSelection()
    End Sub

    Private Sub Grid_KeyPressEvent(ByVal eventSender As Object, ByVal eventArgs As DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent, MSHFlexGrid2.KeyPressEvent, MSHFlexGrid3.KeyPressEvent, MSHFlexGrid4.KeyPressEvent
        Dim grid As AxMSHFlexGrid = CType(eventSender, AxMSHFlexGrid)
        Dim ch As Char = ChrW(eventArgs.keyAscii)
        If grid Is MSHFlexGrid1 AndAlso EditKey(grid, ch) Then Exit Sub
        If ch = " "c Then
            ToggleRow(grid, grid.Row)
        ElseIf Not Char.IsControl(ch) Then
            SearchRow(grid, ch)
        End If
    End Sub

    ''' <summary>Typing into an editable column of grid 1; returns True when the key was used.</summary>
    Private Function EditKey(ByVal grid As AxMSHFlexGrid, ByVal ch As Char) As Boolean
        Dim ec As EditColumn = editColumns.Find(Function(x) x.Col = grid.Col)
        If ec Is Nothing OrElse grid.Row < 1 Then Return False
        Dim text As String = grid.TextMatrix(grid.Row, ec.Col)
        If ch = ChrW(8) Then
            text = If(text.Length > 0, text.Substring(0, text.Length - 1), "")
        ElseIf Char.IsDigit(ch) OrElse (ch = "."c AndAlso ec.Decimals AndAlso Not text.Contains(".")) Then
            text &= ch
        Else
            Return ch <> " "c
        End If
        Dim bound As Double
        If ec.NotGreater AndAlso limitValues.TryGetValue(grid.Row & ":" & ec.Col, bound) AndAlso Val(text) > bound Then
            Beep()
            Return True
        End If
        grid.TextMatrix(grid.Row, ec.Col) = text
        If Val(text) > 0 AndAlso grid.TextMatrix(grid.Row, Sk_ModCusparty.CusTickCol) <> "1" Then Sk_ModCusparty.Sk_SetCuspartyTick(grid, grid.Row, True)
        ShowTotals()
        Return True
    End Function

    Private Sub SearchRow(ByVal grid As AxMSHFlexGrid, ByVal ch As Char)
        If (Now - searchTime).TotalMilliseconds > 1200 Then searchText = String.Empty
        searchTime = Now
        searchText &= ch
        For r As Integer = 1 To grid.Rows - 1
            If grid.TextMatrix(r, Sk_ModCusparty.CusFirstDataCol).StartsWith(searchText, StringComparison.OrdinalIgnoreCase) Then
                grid.Row = r
                If Not grid.RowIsVisible(r) Then grid.TopRow = r
                Exit For
            End If
        Next
    End Sub

    Private Sub Grid_ClickEvent(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.ClickEvent, MSHFlexGrid2.ClickEvent, MSHFlexGrid3.ClickEvent, MSHFlexGrid4.ClickEvent
        Dim grid As AxMSHFlexGrid = CType(eventSender, AxMSHFlexGrid)
        If grid.MouseRow >= 1 AndAlso grid.MouseCol <= Sk_ModCusparty.CusTickCol Then ToggleRow(grid, grid.MouseRow)
    End Sub

    Private Sub Grid_DblClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MSHFlexGrid1.DblClick, MSHFlexGrid2.DblClick, MSHFlexGrid3.DblClick, MSHFlexGrid4.DblClick
        Dim grid As AxMSHFlexGrid = CType(eventSender, AxMSHFlexGrid)
        If grid.MouseRow < 1 OrElse grid.MouseCol <= Sk_ModCusparty.CusTickCol Then Exit Sub
        If Val(grid.Tag) = 2 Then
            Sk_ModCusparty.Sk_SetCuspartyTick(grid, grid.MouseRow, True)
            ShowTotals()
            If grid Is MSHFlexGrid1 AndAlso Not (MSHFlexGrid2.Visible Or MSHFlexGrid3.Visible Or MSHFlexGrid4.Visible) Then AcceptSelection()
        Else
            ToggleRow(grid, grid.MouseRow)
        End If
    End Sub
End Class
