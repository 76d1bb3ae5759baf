Option Strict Off
Option Explicit On
''' <summary>
''' The common look-up window of the entry screens (party, product, F2 invoice lists) on a
''' KbFrmCommonDataGrid.
''' </summary>
Module KbModCommonDataGrid

    ''' <summary>
    ''' Shows DT (filled from Query when it is Nothing or empty) below TxtBox with the widths,
    ''' alignments (DataGridViewContentAlignment codes, as KbSetColWidthAndColAlign gives them) and
    ''' headings of KbModCommonForAll, the font "name;size;bold;..." and the Caption. On a choice
    ''' TxtBox gets the cell of column ReturnCol, counted from 1 (0 is the first column too: the party
    ''' lists pass 1 for the code, the F2 list 0 for the invoice number), and focus moves to
    ''' FocusControl; the result is that cell, or the ReturnCols cells (counted from 0, "0,1") joined
    ''' by "|PMS|". Escape returns "" and leaves focus on TxtBox.
    ''' </summary>
    Public Function KbBindDataGrid(ByVal TxtBox As Control, ByVal Frm As KbFrmCommonDataGrid, ByVal DT As DataTable, ByVal ReturnCol As Integer, ByVal FocusCol As Integer, ByVal Caption As String, ByVal Con As Object, ByVal FocusControl As Control,
                                   Optional ByVal ColWidth As String = "", Optional ByVal ColAlign As String = "", Optional ByVal ColFormat As String = "", Optional ByVal FontSpec As String = "",
                                   Optional ByVal ReturnCols As String = "", Optional ByVal Query As String = "", Optional ByVal HotKeys As String = "", Optional ByVal Kind As String = "", Optional ByVal KeepOpen As Boolean = False) As String
        If Frm Is Nothing OrElse Frm.IsDisposed Then Frm = New KbFrmCommonDataGrid
        If (DT Is Nothing OrElse DT.Rows.Count = 0) AndAlso Query <> "" Then DT = pmsFillDataTable(Query, pms.G_Con.ConnectionString)
        If DT Is Nothing Then Return ""
        Dim dg As DataGridView = Frm.dg
        ' Under Mono a grid first made at Show binds again and loses the headings and widths set below.
        If Not dg.IsHandleCreated Then Dim made As IntPtr = dg.Handle
        dg.DataSource = DT
        Dim w() As String = Split(ColWidth, ","), a() As String = Split(ColAlign, ","), h() As String = Split(KbModCommonForAll.ColHeaderText, ","), f() As String = Split(ColFormat, ",")
        For i As Integer = 0 To dg.Columns.Count - 1
            If i <= UBound(w) AndAlso Val(w(i)) > 0 Then dg.Columns(i).Width = Val(w(i))
            If i <= UBound(a) AndAlso Val(a(i)) > 0 Then dg.Columns(i).DefaultCellStyle.Alignment = CType(Val(a(i)), DataGridViewContentAlignment)
            If i <= UBound(h) AndAlso Trim(h(i)) <> "" AndAlso h.Length = dg.Columns.Count Then dg.Columns(i).HeaderText = Trim(h(i))
            If i <= UBound(f) AndAlso Trim(f(i)) <> "" Then dg.Columns(i).DefaultCellStyle.Format = Trim(f(i))
        Next
        Dim fs() As String = Split(Replace(FontSpec, ",", ";"), ";")
        If fs.Length > 1 AndAlso Val(fs(1)) > 0 Then dg.Font = New Font(fs(0), CSng(Val(fs(1))), If(fs.Length > 2 AndAlso Val(fs(2)) <> 0, FontStyle.Bold, FontStyle.Regular))
        If dg.Rows.Count > 0 AndAlso FocusCol < dg.Columns.Count Then dg.CurrentCell = dg.Rows(0).Cells(FocusCol)
        Frm.Text = UCase(Caption)
        Frm.StartPosition = FormStartPosition.Manual
        Dim pt As Point = TxtBox.PointToScreen(New Point(0, TxtBox.Height))
        If pt.X + Frm.Width > Screen.PrimaryScreen.WorkingArea.Width Then pt.X = Screen.PrimaryScreen.WorkingArea.Width - Frm.Width - 10
        Frm.Location = pt
        Dim ok As Boolean = (Frm.ShowDialog() = DialogResult.OK AndAlso dg.CurrentRow IsNot Nothing)
        If Not ok Then
            TxtBox.Focus()
            Return ""
        End If
        Dim row As DataGridViewRow = dg.CurrentRow
        Dim ret As String = Convert.ToString(row.Cells(Math.Max(ReturnCol - 1, 0)).Value).Trim
        TxtBox.Text = ret
        If Trim(ReturnCols) <> "" Then
            Dim parts As New List(Of String)
            For Each c As String In Split(ReturnCols, ",")
                parts.Add(Convert.ToString(row.Cells(CInt(Val(c))).Value).Trim)
            Next
            ret = String.Join("|PMS|", parts)
        End If
        If FocusControl IsNot Nothing Then FocusControl.Focus()
        Return ret
    End Function
End Module
