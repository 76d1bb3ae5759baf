''' <summary>
''' Manages a modal dialog where processing charges are entered against a processing name, backed by
''' the ProcessingChargedetail, ProdCharge and Batchtabledetail3 tables through OleDb and ADODB.
''' Sk_ProcessingChargedetail fills the form from a batch table, loads saved charges into the grid
''' with Sk_GetProcessingChargeSno, shows the dialog, then sums the grid amounts into a formatted
''' total. While the dialog is open, the fill and remove routines edit grid rows and keep Text5 as a
''' running total. Remove moves a row into the input boxes and stores its 1-based position in
''' Label4.Tag, so the next fill overwrites that row. Sk_AcceptProcessingChargedetail saves a grid
''' by deleting the name's positive-amount rows and then inserting one row per grid line.
''' </summary>
Module Sk_ModProcessingChargedetail
    ''' <summary>
    ''' One form instance is shared by every routine here, so grid and text values stay in place
    ''' between dialog openings until they are reloaded.
    ''' </summary>
    Public Sk_FrmProcessCharge As New SK_FrmProcessingChargedetail

    Public Function Sk_ProcessingChargedetail(ByRef P_Processingname As Object, ByRef P_Batchtablename As Object) As Object
        ' Runtime errors are ignored in every routine in this module, so a failed statement is
        ' skipped and the next one still runs.
        On Error Resume Next
        Dim n As Integer = 0
        Dim Td As String, Fc As New OleDb.OleDbCommand
        Dim dr As OleDb.OleDbDataReader
        scon = New OleDb.OleDbConnection(PmsConMfg) : scon.Open()
        With Sk_FrmProcessCharge

            .Text1.Text = P_Processingname
            .Text2.Text = P_Batchtablename


            ' Lists charges whose Sno appears as Pno in the batch table's detail rows with a
            ' positive quantity. The ? placeholder is positional, so the name given to
            ' AddWithValue has no effect.
            Td = "Select Prodcharge.Sname As Sname , ProdCharge.Sno As Sno From ProdCharge INNER JOIN Batchtabledetail3 On ProdCharge.Sno = Batchtabledetail3.Pno Where BAtchtabledetail3.Batchtablename = ? and val(BAtchtabledetail3.Quantity)>0 Order By Sname"
            Fc = New OleDb.OleDbCommand(Td, scon)
            Fc.Parameters.AddWithValue("@Batchtablename", .Text2.Text)
            dr = Fc.ExecuteReader

            .txtproduct.Clear()

            n = 0
            While dr.Read

                .txtproduct.Text = dr.Item("Sname")
                .txtproduct.Text = dr.Item("Sno")

            End While
            dr.Close()


            ' Loading the grid and Text5 before ShowDialog lets the user see and edit saved
            ' charges. ShowDialog blocks until the form closes.
            Sk_GetProcessingChargeSno(P_Processingname)

            Sk_FrmProcessCharge.ShowDialog()

            ' Recomputes the total from column 1 instead of using Text5. Blanked rows count as 0.
            ' For example, 100.00 and 25.50 give 125.5, which is returned as "125.50".
            Dim Total As Double = 0
            For n = 0 To .dg.RowCount - 1
                If n = 0 Then
                    Total = Val(.dg.Item(1, n).Value)
                Else
                    Total = Val(Total) + Val(.dg.Item(1, n).Value)
                End If

            Next

            .Text5.Text = Total
            Sk_ProcessingChargedetail = Format(Val(.Text5.Text), "########0.00")

        End With

        scon.Close()
    End Function
    Public Sub Sk_FillProcessingChargeGrid()
        On Error Resume Next
        Dim n As Integer
        With Sk_FrmProcessCharge
            ' Checks run in this order: empty name, empty amount, duplicate name, zero amount.
            ' Each failure shows a message, focuses the box at fault and leaves the grid
            ' unchanged.
            If .txtproduct.Text = "" Then
                MsgBox("Please Enter Name ???", MsgBoxStyle.Information) : .txtproduct.Focus() : Exit Sub
            End If
            If .Text4.Text = "" Then
                MsgBox("Please Enter Amount ???", MsgBoxStyle.Information) : .Text4.Focus() : Exit Sub
            End If

            If CheckName(.txtproduct.Text) Then
                MsgBox("Duplicate Name Not Allowed ???", MsgBoxStyle.Information) : .txtproduct.Focus() : Exit Sub
            End If
            If Val(.Text4.Text) = 0 Then
                MsgBox("Please Enter Amount ???", MsgBoxStyle.Information) : .Text4.Focus() : Exit Sub
            End If

            ' A positive Label4.Tag is the 1-based position stored by
            ' Sk_RemoveProcessingChargeGridItem. For example, Tag "3" rewrites row index 2 instead
            ' of appending a row. Because remove blanks that row's name, entering the same name
            ' again passes CheckName.
            If Val(.Label4.Tag) > 0 Then
                n = Val(.Label4.Tag) - 1
            Else
                .dg.Rows.Add()
                n = .dg.RowCount - 1
            End If

            .dg.Item(0, n).Value = .txtproduct.Text
            .dg.Item(1, n).Value = Format(Val(.Text4.Text), "##########0.00##")
            .dg.Item(2, n).Value = Val(.Text3.Text)

            ' Adds only the new amount here, because the remove routine already subtracted the old
            ' amount.
            .Text5.Text = Val(.Text5.Text) + Val(.Text4.Text)

            .txtproduct.Text = ""
            .Text4.Text = ""
            .Text3.Text = ""

            .txtproduct.Focus()

        End With
    End Sub

    ''' <summary>
    ''' Compares the trimmed column 0 text of every row with the trimmed name and returns True if
    ''' any row matches.
    ''' </summary>
    Private Function CheckName(ByVal Name1 As String) As Boolean
        On Error Resume Next
        Dim n As Integer

        With Sk_FrmProcessCharge
            CheckName = False
            For n = 0 To .dg.RowCount - 1
                If Trim(.dg.Item(0, n).Value & "") = Name1.Trim Then
                    CheckName = True
                End If
            Next
        End With
    End Function

    Public Sub Sk_RemoveProcessingChargeGridItem()
        On Error Resume Next
        Dim n As Integer = 0

        With Sk_FrmProcessCharge
            If .dg.Rows.Count = 0 Then
                Exit Sub
            End If
            ' Acts on the row holding the current cell. A row whose name is already blank is left
            ' alone.
            n = .dg.CurrentRow.Index

            If .dg.Item(0, n).Value = "" Then
                Exit Sub
            End If

            ' The row is kept, not deleted: its values move into the input boxes, its amount
            ' leaves the total and its cells are blanked, ready for refilling.
            .Label4.Tag = (n + 1).ToString
            .txtproduct.Text = .dg.Item(0, n).Value
            .Text4.Text = .dg.Item(1, n).Value
            .Text3.Text = .dg.Item(2, n).Value
            .Text5.Text = Val(.Text5.Text) - Val(.Text4.Text)

            .dg.Item(0, n).Value = ""
            .dg.Item(1, n).Value = ""
            .dg.Item(2, n).Value = ""

            .txtproduct.Focus()
        End With
    End Sub

    Public Function Sk_AcceptProcessingChargedetail(ByRef P_Processingname As Object, ByRef P_Tgt As DataGridView) As Object
        On Error Resume Next
        Dim Md As String
        Dim n As Integer
        Dim Fc As OleDb.OleDbCommand, Sql As String, Dtb As New DataTable()
        Dim Qty, Rate As String
        scon = New OleDb.OleDbConnection(PmsConMfg) : scon.Open()

        ' Deleting first means that saving the same name twice does not duplicate its rows.
        Sk_DeleteProcessingChargeSno(P_Processingname)

        For n = 0 To P_Tgt.RowCount - 1

            Md = ""
            Fc = New OleDb.OleDbCommand
            Rate = "" : Qty = ""
            Qty = P_Tgt.Item(1, n).Value
            Rate = P_Tgt.Item(2, n).Value

            ' Column 2 (charge number) goes to Chargeno and column 1 (amount) goes to Amount, both
            ' converted with Val. A blank row stores Amount 0, which the val(Amount)>0 filters in
            ' the load and delete routines skip.
            Md = "insert into ProcessingChargedetail([Processingname],[Chargeno],[Amount]) values(?," & Val(Rate) & "," & Val(Qty) & ")"
            Fc = New OleDb.OleDbCommand(Md, scon)
            Fc.Parameters.AddWithValue("@Processingname", P_Processingname & "")
            Fc.ExecuteNonQuery()
        Next
        scon.Close()
    End Function

    Public Sub Sk_GetProcessingChargeSno(ByRef P_Processingname As Object)
        On Error Resume Next
        Dim n As Integer
        Dim Sd As String
        Dim Ad As System.Data.OleDb.OleDbDataAdapter
        scon = New OleDb.OleDbConnection(PmsConMfg) : scon.Open()
        With Sk_FrmProcessCharge

            .Text5.Text = ""

            ' The left join keeps charge rows that have no matching ProdCharge row, leaving their
            ' Sname null. Only positive amounts are loaded.
            Sd = "Select ProcessingChargedetail.*, a.Sname From ProcessingChargedetail left join ProdCharge  a on ProcessingChargedetail.Chargeno=a.sno Where ProcessingChargedetail.Processingname= ? and val(Amount)>0"
            Ad = New OleDb.OleDbDataAdapter
            Ad = New OleDb.OleDbDataAdapter(Sd, scon)
            Ad.SelectCommand.Parameters.AddWithValue("@Processingname", P_Processingname & "")
            Dim Tb As New DataTable
            Ad.Fill(Tb)

            ' Clearing first makes the grid match the saved rows exactly, and Text5 is rebuilt
            ' from those same rows.
            If .dg.Rows.Count > 0 Then .dg.Rows.Clear()

            If Tb.Rows.Count > 0 Then
                For Each dw As DataRow In Tb.Rows
                    .dg.Rows.Add()
                    n = .dg.RowCount - 1
                    .dg.Item(0, n).Value = dw.Item("Sname")
                    .dg.Item(1, n).Value = dw.Item("Amount")
                    .dg.Item(2, n).Value = dw.Item("Chargeno")
                    .Text5.Text = Val(.Text5.Text) + Val((.dg(1, n)).Value)
                Next

            End If
        End With
        scon.Close()
    End Sub
    Public Sub Sk_DeleteProcessingChargeSno(ByRef P_Processingname As Object)
        On Error Resume Next
        Dim n As Integer, Td As String, Dr As New ADODB.Connection
        Dr.Open(PmsConMfg) : Dim Rs As New ADODB.Recordset
        Td = "Select * From ProcessingChargedetail Where Processingname = '" & Replace(P_Processingname & "", "'", "''") & "' and val(Amount)>0"
        ' Opens a static cursor (3) so that RecordCount is filled in, with pessimistic locking (2)
        ' so that rows can be deleted through the recordset.
        Rs.Open(Td, Dr, 3, 2)
        n = Rs.RecordCount
        If n > 0 Then
            While Not Rs.EOF
                Rs.Delete()
                Rs.MoveNext()
            End While
        End If
        Rs.Close() : Dr.Close()
    End Sub
    Public Function Sk_GetProdDetailFromBatchtable(ByRef P_Btable As Object, ByRef P_Sno As Object) As Object
        On Error Resume Next
        Dim n As Integer = 0
        Dim dr As New ADODB.Connection
        dr.Open(PmsConMfg)
        Dim Tbig As String
        Dim Rbw As New ADODB.Recordset
        ' Formats the quantity of the first matching row with two decimals. When no row matches,
        ' the result is never assigned, so the function returns Nothing.
        Tbig = "Select * From Batchtabledetail3 Where Batchtablename = '" & Replace(P_Btable & "", "'", "''") & "' And Val(Pno) = '" & Replace(P_Sno & "", "'", "''") & "' and val(Quantity)>0"
        Rbw.Open(Tbig, dr, 3, 2)
        n = Rbw.RecordCount
        If n > 0 Then
            Sk_GetProdDetailFromBatchtable = Format(Rbw.Fields("Quantity").Value, "########0.00")
        End If
        Rbw.Close()
        dr.Close()
    End Function

End Module
