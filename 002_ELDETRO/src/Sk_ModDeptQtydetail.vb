' Collects per-department quantities for a processing name on the single SK_FrmDepartmentQty
' instance held in Sk_FrmProdSnameqty, and stores them in ProcessingSdetail. Sk_ProdSnameQtydetail
' loads saved rows into grid dg through Sk_GetProdSnameQtySno, shows the form modally and returns
' the total of the quantity column. The fill and remove routines edit dg and keep Text5 as a
' running total, while Label4.Tag carries the edited row from remove to fill.
' Sk_AcceptProdSnameQtydetail replaces the stored rows for a name with the grid contents, whose
' columns are 0 department name, 1 quantity and 2 ProdSno.
Imports System.Data.OleDb


Module Sk_ModDeptQtydetail
    ''' <summary>
    ''' Created once with the module, so dg, Label4.Tag and the text boxes keep their values between
    ''' calls unless a routine resets them.
    ''' </summary>
    Public Sk_FrmProdSnameqty As New SK_FrmDepartmentQty
    Function Sk_ProdSnameQtydetail(ByRef P_Processingname, ByRef P_Batchtablename)
        On Error Resume Next
        Dim R1 As OleDbDataReader
        Dim sqlstring As String
        Dim Upscmd As OleDbCommand
        sqlstring = String.Empty
        scon = New OleDbConnection(PmsConMfg)
        scon.Open()
        With Sk_FrmProdSnameqty
            ' Text5 must start at 0 because Sk_GetProdSnameQtySno adds each loaded quantity to it.
            .Text5.Text = 0
            .Text1.Text = P_Processingname
            .Text2.Text = P_Batchtablename
            sqlstring = "Select Prodsection.ProdSname As Sname , Prodsection.ProdSno As Sno From Prodsection INNER JOIN Batchtabledetail4 On Prodsection.ProdSno = Batchtabledetail4.Prodsno Where BAtchtabledetail4.Batchtablename = ? Order By Prodsection.ProdSname"
            Upscmd = New OleDbCommand(sqlstring, scon)
            ' The positional ? placeholder is filled from Text2, which holds the batch table name
            ' passed in.
            Upscmd.Parameters.AddWithValue("@Batchtablename", .Text2.Text)
            R1 = Upscmd.ExecuteReader
            Upscmd.Dispose()
            .txtProduct.Clear()
            While R1.Read = True
                .txtProduct.Text = R1!Sname
                .txtProduct.Text = R1!Sno
            End While
            R1.Close()
            Sk_GetProdSnameQtySno(P_Processingname)
            ' ShowDialog blocks until the form closes, so the total computed below includes every
            ' edit made in the dialog.
            Sk_FrmProdSnameqty.ShowDialog()
            Dim sum As Double = 0.0
            ' The total is recomputed from the grid rather than taken from Text5. Val turns cells
            ' blanked by the remove routine into 0, so rows "2.50", "" and "1.25" give 3.75,
            ' returned as "3.75".
            For Rno As Integer = 0 To .dg.RowCount - 1
                If Rno = 0 Then
                    sum = Val(.dg.Item(1, Rno).Value)
                Else
                    sum = Val(sum) + Val(.dg.Item(1, Rno).Value)
                End If
            Next

            .Text5.Text = sum
            Sk_ProdSnameQtydetail = Format(Val(.Text5.Text), "########0.00")
        End With
        scon.Close()

    End Function

    Public Sub Sk_FillProdSnameQtyGrid()
        On Error Resume Next
        Dim Rno As Integer = 0
        With Sk_FrmProdSnameqty
            If .txtProduct.Text = "" Then
                MsgBox("Please Enter Department Name ???", MsgBoxStyle.Information)
                .txtProduct.Focus()
                Exit Sub
            End If
            ' The remove routine blanks the name of the row it lifts out. Saving that row again
            ' under the same name is therefore not reported as a duplicate.
            If Sk_DuplicateProdSname() = True Then
                MsgBox("Duplicate Department Not Allowed ???", MsgBoxStyle.Information)
                .txtProduct.Focus()
                Exit Sub
            End If
            If .Text4.Text = "" Then
                MsgBox("Please Enter Amount ???", MsgBoxStyle.Information)
                .Text4.Focus()
                Exit Sub
            End If
            ' Label4.Tag holds a row index plus one, so 0 or empty means append a new row. A Tag
            ' of "3" rewrites row 2 in place.
            If Val(.Label4.Tag) > 0 Then
                Rno = Val(.Label4.Tag) - 1
            Else
                .dg.Rows.Add()
                Rno = .dg.RowCount - 1
            End If

            .dg.Item(0, Rno).Value = .txtProduct.Text
            ' Quantity keeps two to four decimals: 2 becomes "2.00" and 3.14159 becomes "3.1416".
            .dg.Item(1, Rno).Value = Format(Val(.Text4.Text), "##########0.00##")
            .dg.Item(2, Rno).Value = Val(.Text3.Text)

            .Text5.Text = Val(.Text5.Text) + Val(.Text4.Text)
            .txtProduct.Text = ""
            .Text4.Text = ""
            .Text3.Text = ""
            .txtProduct.Focus()
        End With
    End Sub

    Public Sub Sk_RemoveProdSnameQtyGridItem()
        On Error Resume Next
        Dim Rno As Integer = 0
        With Sk_FrmProdSnameqty
            If .dg.Rows.Count = 0 Then
            Else
                ' A row whose name is already blank was lifted out earlier and is ignored.
                ' Otherwise its values go back to the editors and its quantity leaves the total.
                ' Its cells are then blanked, but the row itself stays in the grid.
                Rno = .dg.CurrentRow.Index
                If .dg.Item(0, Rno).Value = "" Then Exit Sub
                .Label4.Tag = (Rno + 1).ToString
                .txtProduct.Text = .dg.Item(0, Rno).Value
                .Text4.Text = .dg.Item(1, Rno).Value
                .Text3.Text = .dg.Item(2, Rno).Value
                .Text5.Text = Val(.Text5.Text) - Val(.Text4.Text)

                .dg.Item(0, Rno).Value = ""
                .dg.Item(1, Rno).Value = ""
                .dg.Item(2, Rno).Value = ""
                .txtProduct.Focus()
            End If
        End With
    End Sub

    Function Sk_AcceptProdSnameQtydetail(ByRef P_Processingname As Object, ByRef P_Tgt As DataGridView)
        On Error Resume Next
        scon = New OleDbConnection(PmsConMfg)
        scon.Open()
        ' With more than two columns, the saved rows for this name are deleted first. Then one row
        ' is inserted per grid row, and blanked rows are included with ProdSno and Quantity 0.
        If P_Tgt.ColumnCount > 2 Then
            Sk_DeleteProdSnameQtySno(P_Processingname)
            Dim i As Integer
            For i = 0 To P_Tgt.RowCount - 1
                Dim InsertQuery As String = ""
                Dim insertcmd As New OleDbCommand
                Dim V1, V2 As String
                V1 = ""
                V2 = ""
                V2 = P_Tgt.Item(1, i).Value
                V1 = P_Tgt.Item(2, i).Value
                ' Column 2 gives ProdSno and column 1 gives Quantity, both spliced in as numbers
                ' via Val. The name goes through the ? parameter.
                InsertQuery = "insert into ProcessingSdetail([Processingname],[ProdSno],[Quantity]) values(?," & Val(V1) & "," & Val(V2) & ")"
                insertcmd = New OleDbCommand(InsertQuery, scon)
                insertcmd.Parameters.AddWithValue("@Processingname", Convert.ToString(P_Processingname))
                insertcmd.ExecuteNonQuery()
            Next
            scon.Close()
        End If
    End Function
    Function Sk_AcceptProdSnameQtydetail_06032023(ByRef P_Processingname As Object, ByRef P_Tgt As DataGridView)
        On Error Resume Next
        Dim i As Integer
        Dim dt As New DataTable
        Dim strSql As String = String.Empty
        Dim Da As New OleDbDataAdapter
        scon = New OleDbConnection(PmsConMfg)
        scon.Open()
        If P_Tgt.ColumnCount > 2 Then
            Sk_DeleteProdSnameQtySno(P_Processingname)
            For i = 1 To P_Tgt.RowCount - 1
                strSql = "Select * From ProcessingSdetail"
                Da.SelectCommand = New OleDbCommand(strSql, G_OleCon)
                Dim cb As New OleDbCommandBuilder(Da)
                Da.Fill(dt)
                dt.Rows.Add()
                dt.Rows(0).Item("Processingname") = P_Processingname
                If Val(P_Tgt.Item(i, 2)) > 0 Then
                    dt.Rows(0).Item(0)("ProdSno") = Val(P_Tgt.Item(i, 2))
                End If
                If Val(P_Tgt.Item(i, 1)) > 0 Then
                    dt.Rows(0).Item("Quantity") = Val(P_Tgt.Item(i, 1))
                End If
                dt.Dispose()
                scon.Close()
            Next
        End If
    End Function

    Public Sub Sk_GetProdSnameQtySno(ByRef P_Processingname)
        Dim crsr As Integer = 0

        Dim Sqlstring As String = String.Empty

        scon = New OleDbConnection(PmsConMfg)
        scon.Open()

        With Sk_FrmProdSnameqty
            ' The left join keeps detail rows whose ProdSno has no ProdSection row, so they load
            ' without a name.
            Sqlstring = "Select ProcessingSdetail.*, a.ProdSname From ProcessingSdetail left join ProdSection  a on ProcessingSdetail.ProdSno=a.ProdSno Where ProcessingSdetail.Processingname = ?"
            Dim Da As New OleDbDataAdapter
            Da = New OleDbDataAdapter(Sqlstring, scon)
            Da.SelectCommand.Parameters.AddWithValue("@Processingname", Convert.ToString(P_Processingname))
            Dim dt As New DataTable
            Da.Fill(dt)

            ' Existing grid rows are cleared, but Text5 is only added to, so callers reset it
            ' first.
            If .dg.Rows.Count > 0 Then .dg.Rows.Clear()

            If dt.Rows.Count > 0 Then
                For Each R1 As DataRow In dt.Rows
                    .dg.Rows.Add()
                    crsr = .dg.RowCount - 1
                    .dg.Item(0, crsr).Value = R1("ProdSname")
                    .dg.Item(1, crsr).Value = R1("Quantity")
                    .dg.Item(2, crsr).Value = R1("ProdSno")
                    .Text5.Text = Val(.Text5.Text) + Val(.dg(1, crsr).Value)
                Next
            End If
            dt.Dispose()
        End With
        scon.Close()
    End Sub
    Public Sub Sk_DeleteProdSnameQtySno(ByRef P_Processingname)
        On Error Resume Next
        Dim Rs As New ADODB.Recordset
        Dim recfound As Integer
        Rs = New ADODB.Recordset
        Dim SQLstr As String = String.Empty
        Dim G_Con1 As New ADODB.Connection
        ' Uses its own ADODB connection on PmsConMfg rather than scon. It walks the static
        ' recordset, deleting each row before moving on.
        G_Con1.Open(PmsConMfg)
        SQLstr = "Select * From ProcessingSdetail Where Processingname = '" & Replace(Convert.ToString(P_Processingname), "'", "''") & "'"
        Rs.Open(SQLstr, G_Con1, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockPessimistic)
        recfound = Rs.RecordCount
        If recfound > 0 Then
            While Not Rs.EOF
                Rs.Delete(ADODB.AffectEnum.adAffectCurrent)

                Rs.MoveNext()
            End While
        End If
        Rs.Close()
        G_Con1.Close()
    End Sub
    Function Sk_DuplicateProdSname() As Boolean
        On Error Resume Next

        Dim rno As Integer

        With Sk_FrmProdSnameqty
            Sk_DuplicateProdSname = False
            Dim t1 As DataGridView
            Dim TmpVal As Object
            t1 = .dg
            ' The comparison is trimmed and case-insensitive, so " pump " matches "PUMP", and the
            ' first match ends the search.
            For rno = 0 To t1.RowCount - 1
                TmpVal = t1.Item(0, rno).Value
                If Convert.ToString(TmpVal).Trim.ToUpper = .txtProduct.Text.Trim.ToUpper Then
                    Sk_DuplicateProdSname = True
                    Exit Function
                End If
            Next
        End With

    End Function

End Module
