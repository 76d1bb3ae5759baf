' Shows a pop-up list of party names beside the order form and lets the user pick one or step
' through the order grid's rows. The Left and Right arrow keys move the selected row on
' SK_FrmOrder's grid up or down and copy the new cell text into Label1. When the order grid's
' current column is 6, the pop-up grid is refilled with the names of parties linked to that row's
' product. Double-click, Enter and other keys go through Sk_Setsearchtext and hide the form, and
' Escape marks SK_FrmOrder.Check9 before hiding.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Friend Class SK_FrmOrdSplSelection
	Inherits System.Windows.Forms.Form
    Private Sub SK_FrmOrdSplSelection_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Clears a label on the separate SK_FrmSelection form, not on this one, each time this
        ' form loads.
        SK_FrmSelection.Label1.Text = ""
    End Sub
	
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick
        ' Passes 13 as the key code, the same value the KeyPress handler treats as Enter, so a
        ' double-click picks the entry the same way as an Enter press.
        Call Sk_Setsearchtext(Me, Text1, Label1, 13, Frame1, 0)
        Me.Hide()
    End Sub

    Private Sub MSHFlexGrid1_EnterCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.EnterCell
        On Error Resume Next
        ' Highlights the cell being entered; LeaveCell puts back the normal color, so only the
        ' current cell stays marked.
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
    End Sub
	
	Private Sub MSHFlexGrid1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.Enter
        On Error Resume Next
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
        ' Once the grid has focus, Text1 is dropped from the tab order so Tab does not move back
        ' into the search box.
        If Text1.TabStop = True Then
            Text1.TabStop = False
        End If
    End Sub

    Private Sub MSHFlexGrid1_KeyDownEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyDownEvent) Handles MSHFlexGrid1.KeyDownEvent
        On Error Resume Next
        Dim SqlStr As String
        Dim RowData As Integer
        Dim Tt As Integer
        Dim Ctt As Integer
        Dim col As Integer
        Dim Ro As Integer
        ' One recordset serves both arrow branches; it is opened only when column 6 is active and
        ' closed right after its rows are bound to the grid.
        Dim Led As Recordset = New Recordset
        SqlStr = String.Empty
        ' Left steps the order grid up one row. The guard Ro > 1 keeps row 1 as the top reachable
        ' row, so the fixed header row 0 is never selected.
        If eventArgs.keyCode = System.Windows.Forms.Keys.Left Then
            Ro = SK_FrmOrder.MSHFlexGrid1.Row
            col = SK_FrmOrder.MSHFlexGrid1.Col
            If Ro > 1 Then
                ' CellBackColor acts on the current cell, so the column is switched to 0 to clear
                ' the old row's marker cell with the fixed colors, then set back.
                SK_FrmOrder.MSHFlexGrid1.Col = 0
                SK_FrmOrder.MSHFlexGrid1.CellBackColor = SK_FrmOrder.MSHFlexGrid1.BackColorFixed
                SK_FrmOrder.MSHFlexGrid1.CellForeColor = SK_FrmOrder.MSHFlexGrid1.ForeColorFixed
                SK_FrmOrder.MSHFlexGrid1.Col = col
                Ro = Ro - 1
                SK_FrmOrder.Picture2.Visible = False
                SK_FrmOrder.Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
                SK_FrmOrder.MSHFlexGrid1.Row = Ro
                ' Takes the text of the same column on the new row, so the search text tracks the
                ' order row the user moves to.
                Label1.Text = SK_FrmOrder.MSHFlexGrid1.TextMatrix(Ro, col)
                ' Marks column 0 of the new row with the highlight color and black text, then
                ' restores the column the user was on.
                SK_FrmOrder.MSHFlexGrid1.Col = 0
                SK_FrmOrder.MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                SK_FrmOrder.MSHFlexGrid1.CellForeColor = System.Drawing.Color.Black
                SK_FrmOrder.MSHFlexGrid1.Col = col
                ' Only column 6 reloads the party list. For other columns the grid keeps its rows
                ' and only Label1 and the cursor change.
                If col = 6 Then
                    RowData = SK_FrmOrder.MSHFlexGrid1.RowData(Ro)
                    ' The UNION draws party names from four sources for product RowData: purchase
                    ' details, transfer-in details, supplier links by product number and supplier
                    ' links by company; UNION drops repeated names across them.
                    SqlStr = "Select Distinct Party.pname From (Party INNER JOIN Purchase On Party.Pcode = Purchase.Pcode) INNER JOIN Purchasedetail On Purchasedetail.Sno = Purchase.Sno Where Purchasedetail.Pno1 = (" & RowData & ") UNION " & _
                        "Select Distinct Party.pname From (Party INNER JOIN Transferin On Party.Pcode = Transferin.Pcode) INNER JOIN Transferindetail On Transferindetail.Sno = Transferin.Sno Where Transferindetail.Pno1 = (" & RowData & ") UNION " & _
                        "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Pno1 = Product.Pno1 Where Product.Pno1 = (" & RowData & ") UNION " & _
                        "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Company = Product.Company Where Product.Pno1 = (" & RowData & ")"
                    ' Keeps the header text so it survives Clear and the rebinding of the
                    ' recordset, and is written back afterward.
                    Ctt = MSHFlexGrid1.TextMatrix(0, 0)
                    MSHFlexGrid1.Clear()
                    ' The grid is reset to one fixed header row plus one data row and a single
                    ' column, so when the query finds nothing an empty row is still shown.
                    MSHFlexGrid1.Rows = 2
                    MSHFlexGrid1.Cols = 1
                    MSHFlexGrid1.FixedRows = 1
                    MSHFlexGrid1.FixedCols = 0
                    ' Cursor type 3 is the ADO static cursor, which gives a usable RecordCount for
                    ' the check that follows.
                    Led.Open(SqlStr, pms.G_Con, 3)
                    Tt = Led.RecordCount
                    ' The recordset is bound only when it has rows; with zero rows the grid keeps
                    ' the empty layout set above.
                    If (Tt > 0) Then
                        MSHFlexGrid1.Recordset = CType(Led, MSHierarchicalFlexGridLib.IRecordset)
                    End If
                    Led.Close()
                    MSHFlexGrid1.TextMatrix(0, 0) = Ctt
                    ' Width, header alignment and cell alignment are set again after binding,
                    ' since setting Recordset replaces the grid's layout.
                    MSHFlexGrid1.ColWidth(0) = 3750
                    MSHFlexGrid1.ColAlignmentFixed(0) = 1
                    MSHFlexGrid1.ColAlignment(0) = 1
                End If
                ' Runs after every arrow move, column 6 or not, so the quantity editor on the
                ' order form follows the new row.
                Call SK_SetcursorForOrderQtyEdit(SK_FrmOrder.MSHFlexGrid1, SK_FrmOrder.Text21, SK_FrmOrder.Picture2)
                Call SK_Resetgridtext(MSHFlexGrid1, Label1.Text, 0, 0)
            End If
        ElseIf eventArgs.keyCode = System.Windows.Forms.Keys.Right Then
            ' Right mirrors the Left branch, but moves down one row and stops at the order grid's
            ' last row.
            Ro = SK_FrmOrder.MSHFlexGrid1.Row
            col = SK_FrmOrder.MSHFlexGrid1.Col
            If Ro < SK_FrmOrder.MSHFlexGrid1.Rows - 1 Then
                SK_FrmOrder.MSHFlexGrid1.Col = 0
                SK_FrmOrder.MSHFlexGrid1.CellBackColor = SK_FrmOrder.MSHFlexGrid1.BackColorFixed
                SK_FrmOrder.MSHFlexGrid1.CellForeColor = SK_FrmOrder.MSHFlexGrid1.ForeColorFixed
                SK_FrmOrder.MSHFlexGrid1.Col = col
                Ro = Ro + 1
                SK_FrmOrder.Picture2.Visible = False
                SK_FrmOrder.Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
                SK_FrmOrder.MSHFlexGrid1.Row = Ro
                Label1.Text = SK_FrmOrder.MSHFlexGrid1.TextMatrix(Ro, col)
                SK_FrmOrder.MSHFlexGrid1.Col = 0
                SK_FrmOrder.MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
                SK_FrmOrder.MSHFlexGrid1.CellForeColor = System.Drawing.Color.Black
                SK_FrmOrder.MSHFlexGrid1.Col = col
                If col = 6 Then
                    RowData = SK_FrmOrder.MSHFlexGrid1.RowData(Ro)
                    SqlStr = "Select Distinct Party.pname From (Party INNER JOIN Purchase On Party.Pcode = Purchase.Pcode) INNER JOIN Purchasedetail On Purchasedetail.Sno = Purchase.Sno Where Purchasedetail.Pno1 = (" & RowData & ") UNION " & _
                        "Select Distinct Party.pname From (Party INNER JOIN Transferin On Party.Pcode = Transferin.Pcode) INNER JOIN Transferindetail On Transferindetail.Sno = Transferin.Sno Where Transferindetail.Pno1 = (" & RowData & ") UNION " & _
                        "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Pno1 = Product.Pno1 Where Product.Pno1 = (" & RowData & ") UNION " & _
                        "Select Distinct Party.pname From (Party INNER JOIN Prodsupplier On Party.Pcode = Prodsupplier.Pcode) INNER JOIN Product On Prodsupplier.Company = Product.Company Where Product.Pno1 = (" & RowData & ")"
                    Ctt = MSHFlexGrid1.TextMatrix(0, 0)
                    MSHFlexGrid1.Clear()
                    MSHFlexGrid1.Rows = 2
                    MSHFlexGrid1.Cols = 1
                    MSHFlexGrid1.FixedRows = 1
                    MSHFlexGrid1.FixedCols = 0
                    Led.Open(SqlStr, pms.G_Con, 3)
                    Tt = Led.RecordCount
                    If (Tt > 0) Then
                        MSHFlexGrid1.Recordset = CType(Led, MSHierarchicalFlexGridLib.IRecordset)
                    End If
                    Led.Close()
                    MSHFlexGrid1.TextMatrix(0, 0) = Ctt
                    MSHFlexGrid1.ColWidth(0) = 3750
                    MSHFlexGrid1.ColAlignmentFixed(0) = 1
                    MSHFlexGrid1.ColAlignment(0) = 1
                End If
                Call SK_SetcursorForOrderQtyEdit(SK_FrmOrder.MSHFlexGrid1, SK_FrmOrder.Text21, SK_FrmOrder.Picture2)
                Call SK_Resetgridtext(MSHFlexGrid1, Label1.Text, 0, 0)
            End If
        ElseIf eventArgs.keyCode = System.Windows.Forms.Keys.Escape Then
            ' Escape checks Check9, while each arrow move unchecks it, and sets Text2 to 5 before
            ' hiding.
            SK_FrmOrder.Check9.CheckState = System.Windows.Forms.CheckState.Checked
            Text2.Text = 5
            Me.Hide()
        End If
	End Sub
    Private Sub MSHFlexGrid1_KeyPressEvent(ByVal eventSender As System.Object, ByVal eventArgs As AxMSHierarchicalFlexGridLib.DMSHFlexGridEvents_KeyPressEvent) Handles MSHFlexGrid1.KeyPressEvent
        On Error Resume Next
        ' Each key press goes to Sk_Setsearchtext and shows Frame1. Only Enter (13) hides the
        ' form, so other keys keep it open for more typing.
        Call Sk_Setsearchtext(Me, Text1, Label1, eventArgs.keyAscii, Frame1, 0)
        Frame1.Visible = True
        If eventArgs.keyAscii = 13 Then
            Me.Hide()
        End If
    End Sub
	
	Private Sub MSHFlexGrid1_LeaveCell(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.LeaveCell
        On Error Resume Next
        ' Puts back the normal cell color when the cell is left, undoing the highlight set on
        ' entry.
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&H80000005)
	End Sub
	
	Private Sub MSHFlexGrid1_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.SelChange
        On Error Resume Next
        ' Highlights the current cell again when the selection changes, such as by mouse or
        ' keyboard.
        MSHFlexGrid1.CellBackColor = System.Drawing.ColorTranslator.FromOle(&HFF00)
	End Sub
End Class
