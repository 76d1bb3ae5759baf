' Runs a processing-charge dialog: it loads the saved charge rows for a processing name into the
' shared form's grid, lets the user add, edit and blank rows while a running percent total is kept
' in Text5, and writes the grid back by deleting the old rows and inserting new ones.
' JK_ProcessingChargedetail opens the dialog modally and returns the grid's percent sum formatted
' to two decimals. Each routine opens its own connection, either on pms.scon or on a local ADODB
' connection, and uses On Error Resume Next, so a failing step is skipped silently.
Imports ADODB
Imports ELDETRO.pms
Module JK_ModProcessingChargedetail
    ''' <summary>
    ''' One form instance is created with the module and shared by every routine here, so grid and
    ''' textbox contents stay between calls until something clears them.
    ''' </summary>
    Public JK_FrmProcessCharge As New ELDETRO.JK_FrmProcessingChargedetail
    Public Function JK_ProcessingChargedetail(ByRef P_Processingname, ByRef P_Batchtablename)
        On Error Resume Next
        Dim jk_temp As Object
        Dim sum As Double
        Dim k As Integer
        Dim dr As OleDb.OleDbDataReader
        Dim jk_cmd As OleDb.OleDbCommand
        Dim query As String = String.Empty
        pms.scon = New OleDb.OleDbConnection(PmsConMFG)
        pms.scon.Open()
        With JK_FrmProcessCharge
            .Text1.Text = P_Processingname
            .Text2.Text = P_Batchtablename
            ' Lists the charges linked to the batch table that have a positive cost percentage;
            ' the single ? is filled positionally by the parameter below.
            query = "Select Prodcharge.Sname As Sname , ProdCharge.Sno As Sno From ProdCharge INNER JOIN Batchtabledetail3 On ProdCharge.Sno = Batchtabledetail3.Pno Where BAtchtabledetail3.Batchtablename = ? and val(BAtchtabledetail3.costpercentage)>0  Order By Sname"
            jk_cmd = New OleDb.OleDbCommand(query, pms.scon)
            jk_cmd.Parameters.AddWithValue("@Batchtablename", .Text2.Text)
            dr = jk_cmd.ExecuteReader
            .txtproduct.Clear()
            k = 0
            Do While dr.Read
                .txtproduct.Text = dr.Item("Sname")
                .txtproduct.Text = dr.Item("Sno")
            Loop
            dr.Close()
            ' The grid is filled from the saved ProcessingChargedetail rows before the dialog is
            ' shown, so the user edits existing data.
            Call JK_GetProcessingChargeSno(P_Processingname)

            JK_FrmProcessCharge.ShowDialog()
            sum = 0
            ' Val turns blanked cells into 0, so rows emptied by the remove routine add nothing;
            ' for example cells 2.50, "" and 1.25 give 3.75, returned as "3.75".
            For k = 0 To .dg.RowCount - 1
                If k = 0 Then
                    sum = Val(.dg.Item(1, k).Value)
                Else
                    sum = Val(sum) + Val(.dg.Item(1, k).Value)
                End If
            Next k
            .Text5.Text = sum
            jk_temp = Format(Val(.Text5.Text), "########0.00")
        End With
        pms.scon.Close()
        Return jk_temp
    End Function
    ''' <summary>
    ''' Validates the edit boxes, then writes them into the row remembered in Label4.Tag or into a
    ''' newly appended row, and adds the percent to the running total.
    ''' </summary>
    Public Sub JK_FillProcessingChargeGrid()
        On Error Resume Next
        Dim dg_rowindex As Integer
        With JK_FrmProcessCharge
            If .txtproduct.Text = "" Then
                MsgBox("Please Enter Name ???", MsgBoxStyle.Information) : .txtproduct.Focus() : Exit Sub
            End If
            If .Text4.Text = "" Then
                MsgBox("Please Enter Per(%) ???", MsgBoxStyle.Information) : .Text4.Focus() : Exit Sub
            End If
            ' A name already in column 0 is rejected; a row being edited has been blanked, so its
            ' own name does not count as a duplicate.
            If CheckName(.txtproduct.Text) = True Then
                MsgBox("Duplicate Name Not Allowed ???", MsgBoxStyle.Information) : .txtproduct.Focus() : Exit Sub
            End If
            If Val(.Text4.Text) = 0 Then
                MsgBox("Please Enter Per(%) ???", MsgBoxStyle.Information) : .Text4.Focus() : Exit Sub
            End If
            ' Tag holds the row index plus one, so an empty or zero Tag means a new row; for
            ' example Tag "3" targets row 2.
            If Val(.Label4.Tag) > 0 Then
                dg_rowindex = Val(.Label4.Tag) - 1
            Else
                .dg.Rows.Add()
                dg_rowindex = .dg.RowCount - 1
            End If
            .dg.Item(0, dg_rowindex).Value = .txtproduct.Text
            .dg.Item(1, dg_rowindex).Value = Format(Val(.Text4.Text), "##########0.00##")
            .dg.Item(2, dg_rowindex).Value = Val(.Text3.Text)
            .Text5.Text = Val(.Text5.Text) + Val(.Text4.Text)
            .txtproduct.Text = ""
            .Text4.Text = ""
            .Text3.Text = ""
            .txtproduct.Focus()
        End With
    End Sub
    ''' <summary>
    ''' Returns True when any grid row's column 0 matches Name1 after trimming both sides; the match
    ''' is case-sensitive.
    ''' </summary>
    Private Function CheckName(ByVal Name1 As String) As Boolean
        On Error Resume Next
        Dim i As Integer
        With JK_FrmProcessCharge
            CheckName = False
            For i = 0 To .dg.RowCount - 1
                If Convert.ToString(.dg.Item(0, i).Value).Trim = Name1.Trim Then CheckName = True
            Next i
        End With
    End Function
    ''' <summary>
    ''' Moves the current row into the edit boxes and blanks its cells instead of deleting the row,
    ''' which keeps the index saved in Label4.Tag valid for the later write-back.
    ''' </summary>
    Public Sub JK_RemoveProcessingChargeGridItem()
        On Error Resume Next
        Dim dg_rowindex As Integer = 0
        With JK_FrmProcessCharge
            If .dg.Rows.Count = 0 Then Exit Sub
            dg_rowindex = .dg.CurrentRow.Index
            ' A row that is already blank has nothing to edit.
            If .dg.Item(0, dg_rowindex).Value = "" Then Exit Sub
            .Label4.Tag = CStr(dg_rowindex + 1)
            .txtproduct.Text = .dg.Item(0, dg_rowindex).Value
            .Text4.Text = .dg.Item(1, dg_rowindex).Value
            .Text3.Text = .dg.Item(2, dg_rowindex).Value
            ' The row's percent is subtracted here and added back when the row is saved again, so
            ' the total stays consistent during an edit.
            .Text5.Text = Val(.Text5.Text) - Val(.Text4.Text)
            .dg.Item(0, dg_rowindex).Value = ""
            .dg.Item(1, dg_rowindex).Value = ""
            .dg.Item(2, dg_rowindex).Value = ""
            .txtproduct.Focus()
        End With
    End Sub
    ''' <summary>
    ''' Replaces all saved rows for the processing name with one row per grid row, using column 1 as
    ''' the percent and column 2 as the charge number.
    ''' </summary>
    Public Function JK_AcceptProcessingChargedetail(ByRef P_Processingname As Object, ByRef P_Tgt As DataGridView)
        On Error Resume Next
        Dim i As Integer
        Dim query As String = String.Empty
        Dim jk_tmp1 As String
        Dim jk_kcmd As OleDb.OleDbCommand
        Dim dt As New DataTable
        pms.scon = New OleDb.OleDbConnection(PmsConMFG)
        pms.scon.Open()
        JK_DeleteProcessingChargeSno(P_Processingname)

        For i = 0 To P_Tgt.RowCount - 1
            jk_tmp1 = ""
            jk_kcmd = New OleDb.OleDbCommand
            Dim fname As String = ""
            Dim fcost As String = ""
            fcost = P_Tgt.Item(1, i).Value
            fname = P_Tgt.Item(2, i).Value
            ' Val makes blank cells insert 0, and both loaders filter on val(Percent)>0, so those
            ' rows are never read back.
            jk_tmp1 = "insert into ProcessingChargedetail([Processingname],[Chargeno],[Percent]) values(?," & Val(fname) & "," & Val(fcost) & ")"
            jk_kcmd = New OleDb.OleDbCommand(jk_tmp1, pms.scon)
            jk_kcmd.Parameters.AddWithValue("@Processingname", Convert.ToString(P_Processingname))
            jk_kcmd.ExecuteNonQuery()
        Next
        pms.scon.Close()
    End Function
    ''' <summary>
    ''' Clears the grid and Text5, then loads every saved charge with a positive percent and
    ''' rebuilds the total row by row.
    ''' </summary>
    Public Sub JK_GetProcessingChargeSno(ByRef P_Processingname)
        On Error Resume Next
        Dim qstr As String = String.Empty
        Dim dt As DataTable
        Dim i As Integer
        pms.scon = New OleDb.OleDbConnection(PmsConMFG)
        pms.scon.Open()
        With JK_FrmProcessCharge
            .Text5.Text = ""
            ' The left join keeps a saved row even when its Chargeno has no match in ProdCharge;
            ' its name cell is then empty.
            qstr = "Select ProcessingChargedetail.*, a.Sname From ProcessingChargedetail left join ProdCharge " & " a on ProcessingChargedetail.Chargeno=a.sno Where ProcessingChargedetail.Processingname = ? and val(Percent)>0"
            Dim cmd As New OleDb.OleDbDataAdapter
            cmd = New OleDb.OleDbDataAdapter(qstr, pms.scon)
            cmd.SelectCommand.Parameters.AddWithValue("@Processingname", Convert.ToString(P_Processingname))
            dt = New DataTable
            cmd.Fill(dt)
            If .dg.Rows.Count > 0 Then .dg.Rows.Clear()
            If dt.Rows.Count > 0 Then
                For Each r As DataRow In dt.Rows
                    .dg.Rows.Add()
                    i = .dg.RowCount - 1
                    .dg.Item(0, i).Value = r.Item("Sname")
                    .dg.Item(1, i).Value = r.Item("Percent")
                    .dg.Item(2, i).Value = r.Item("Chargeno")
                    .Text5.Text = Val(.Text5.Text) + Val(.dg.Item(1, i).Value)
                Next
            End If

        End With
        pms.scon.Close()
    End Sub
    ''' <summary>
    ''' Deletes through an updatable recordset, using ADO cursor type 3 (static) and lock type 2
    ''' (pessimistic); only rows with a positive percent are removed, so zero-percent rows stay in
    ''' the table.
    ''' </summary>
    Public Sub JK_DeleteProcessingChargeSno(ByVal P_Processingname)
        On Error Resume Next
        Dim jk_flag As Integer
        Dim qstr As String = String.Empty
        Dim adocon As New ADODB.Connection, rs As New ADODB.Recordset
        adocon.Open(PmsConMFG)
        ' Single quotes are doubled so the name can sit inside the quoted SQL literal.
        qstr = "Select * From ProcessingChargedetail Where Processingname = '" & Replace(P_Processingname, "'", "''") & "' and val(Percent)>0"
        rs.Open(qstr, adocon, 3, 2)
        jk_flag = rs.RecordCount
        If jk_flag > 0 Then
            While rs.EOF = False
                rs.Delete()
                rs.MoveNext()
            End While
        End If
        rs.Close()
        adocon.Close()
    End Sub
    ''' <summary>
    ''' Returns the cost percentage of the first matching batch-table row, formatted to two
    ''' decimals, or Nothing when no row with a positive percentage matches.
    ''' </summary>
    Public Function JK_GetProdDetailFromBatchtable(ByVal P_Btable, ByRef P_Sno)
        On Error Resume Next
        Dim jk_flag As Integer = 0, jk_temp As Object
        Dim adocon As New ADODB.Connection, rs As New ADODB.Recordset
        adocon.Open(PmsConMFG)
        Dim query As String = String.Empty
        query = "Select * From Batchtabledetail3 Where Batchtablename = '" & Replace(P_Btable, "'", "''") & "' And Val(Pno) = '" & Replace(P_Sno, "'", "''") & "' and val(costpercentage)>0"
        rs.Open(query, adocon, 3, 2)
        jk_flag = rs.RecordCount
        If jk_flag > 0 Then
            jk_temp = Format(rs.Fields("costpercentage").Value, "########0.00")
        End If
        rs.Close()
        adocon.Close()
        Return jk_temp
    End Function
End Module
