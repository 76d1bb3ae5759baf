Option Strict Off
Option Explicit On

Partial Module Sk_ModOrder

    ' Marks the product of the current row when the supplier's last order of it was never purchased.
    Public Sub dmValidateBouncedProductBySupp(ByVal frm As Object)
        On Error Resume Next
        Dim g As Object = frm.MSHFlexGrid1
        Dim r As Integer = g.Row, c As Integer = g.Col
        If r < 1 Then Exit Sub
        Dim pno As Integer = Val(g.get_RowData(r))
        If pno <= 0 Then pno = Val(g.get_TextMatrix(r, 34))
        If pno <= 0 Then Exit Sub
        Dim pcode As Integer = Val(g.get_TextMatrix(r, 28))
        If pcode <= 0 Then pcode = Val(frm.Text16.Text)
        g.Col = 0
        If dm_checkBouncedProductBySupplier(pno, pcode) Then
            g.CellBackColor = g.BackColor
        Else
            g.CellBackColor = Color.LightSalmon
        End If
        g.Col = c
    End Sub

    ' Fills the supplier columns of an order row added from sales: the order party (10, 26) when
    ' one is entered, and the supplier of the product's last purchase (12, 27).
    Public Sub in_FrmOrderPmsCalcs(ByVal row As Object, ByVal frm As Object)
        On Error Resume Next
        Dim g As Object = frm.MSHFlexGrid1
        Dim r As Integer = Val(row)
        If frm.Text2.Text.Trim <> "" Then
            g.set_TextMatrix(r, 10, frm.Text2.Text.Trim)
            g.set_TextMatrix(r, 26, CStr(Val(frm.Text6.Text)))
        End If
        Using cn As New OleDb.OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim cmd As New OleDb.OleDbCommand("select top 1 p.pcode, pt.pname from (purchase as p inner join purchasedetail as pd on p.sno = pd.sno) left join party as pt on p.pcode = pt.pcode where pd.pno1 = ? order by p.sdate desc", cn)
            cmd.Parameters.AddWithValue("?", Val(pms.Mytable8.Fields("pno1").Value))
            Using rd As OleDb.OleDbDataReader = cmd.ExecuteReader()
                If rd.Read() Then
                    g.set_TextMatrix(r, 12, Convert.ToString(rd("pname")).Trim)
                    g.set_TextMatrix(r, 27, CStr(Val(Convert.ToString(rd("pcode")))))
                End If
            End Using
        End Using
    End Sub

End Module
