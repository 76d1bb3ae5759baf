' Saves and deletes a processing record's detail rows using the controls of a form passed in
' late-bound (Option Strict Off), so grid and textbox members are resolved only at run time. inadd
' and outadd each open a new connection into pms.scon and run their commands on scon. Each first
' deletes the existing rows for the processing name, then inserts one row per grid row. ProcessDel
' removes the header and both detail sets, then refreshes the form. On Error Resume Next means a
' failing statement is skipped rather than ending the routine.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Imports System.Math

Partial Module Sk_ModProcess


    ''' <summary>
    ''' Module-level command text that outadd uses; inadd declares its own local KSql, which hides
    ''' this field.
    ''' </summary>
    Private KSql As String
    Public Sub inadd(ByVal frm As Object)
        On Error Resume Next
        Dim str1 As String = String.Empty
        Dim KSql As String = String.Empty
        'INPUT SAVING
        pms.scon = New OleDbConnection(PmsConMfg)
        pms.scon.Open()
        ' The key is Val of Text1, so "12" and "12A" both become 12. Deleting first means
        ' re-saving replaces rows instead of duplicating them.
        str1 = "Delete  From ProcessingInDetail where processingname ='" & Val(frm.Text1.Text) & "'"
        Using pcmd1 As New OleDbCommand
            pcmd1.Connection = scon
            pcmd1.CommandText = str1
            pcmd1.ExecuteNonQuery()
        End Using
        For ii As Integer = 0 To frm.dgin.rowcount - 1
            ' Columns 0, 3 and 4 go into the SQL as numbers. Columns 5 and 2 fill the two ?
            ' markers, which OleDb binds by position, so the parameters must be added as quantity
            ' then batch number.
            KSql = "INSERT INTO ProcessingInDetail (processingname,inpno1,inpno1qty,batchno,arno,rate) Values('" & Val(frm.Text1.Text) & "'," & Val(frm.dgIn(0, ii).Value) & ",?,?," & Val(frm.dgIn(3, ii).Value) & "," & Val(frm.dgIn(4, ii).Value) & ")"
            Using pcmd1 As New OleDbCommand
                pcmd1.Connection = scon
                pcmd1.CommandText = KSql
                pcmd1.Parameters.AddWithValue("inpno1qty", frm.dgIn(5, ii).value)
                pcmd1.Parameters.AddWithValue("batchno", frm.dgIn(2, ii).Value.ToString)
                pcmd1.ExecuteNonQuery()
            End Using
        Next
        cmd1.Dispose()

        scon.Close()
    End Sub
    Public Sub outadd(ByVal frm As Object)
        On Error Resume Next

        'output  SAVING STARTS***********************************
        pms.scon = New OleDbConnection(PmsConMfg)
        pms.scon.Open()

        KSql = "Delete  From ProcessingOutDetail where processingname ='" & Val(frm.Text1.Text) & "'"
        Using pcmd1 As New OleDbCommand
            pcmd1.Connection = scon
            pcmd1.CommandText = KSql
            pcmd1.ExecuteNonQuery()
        End Using
        ' For output rows, column 0 is the item, column 3 is the rate, column 4 is the quantity
        ' and column 2 is the batch number.
        For ii As Integer = 0 To frm.dgOut.rowcount - 1
            KSql = "INSERT INTO ProcessingOutDetail (processingname,outpno1,outpno1qty,batchno,rate) Values('" & Val(frm.Text1.Text) & "'," & Val(frm.dgOut(0, ii).Value) & ",?,?," & Val(frm.dgOut(3, ii).Value) & ")"
            Using pcmd1 As New OleDbCommand
                pcmd1.Connection = scon
                pcmd1.CommandText = KSql
                pcmd1.Parameters.AddWithValue("outpno1qty", frm.dgOut(4, ii).value)
                pcmd1.Parameters.AddWithValue("batchno", frm.dgOut(2, ii).Value.ToString)
                pcmd1.ExecuteNonQuery()
            End Using
        Next
        'output  SAVING ENDS***********************************
    End Sub
    ''' <summary>
    ''' Matches rows on Text1 as typed, not on its Val. Deletes run in order: header, input details,
    ''' output details.
    ''' </summary>
    Public Function ProcessDel(ByVal frm As Object) As Short
        On Error Resume Next
        Dim CName As String = String.Empty
        Dim Tmpst1 As String = String.Empty
        Dim Tmp As String = String.Empty
        Dim Tmp1 As String = String.Empty
        Dim cn As Connection = New ADODB.Connection
        cn.Open(PmsConMfg)
        Dim cmd1 As New OleDbCommand
        pms.scon = New OleDbConnection(PmsConMfg)
        pms.scon.Open()

        Tmpst1 = "Delete * from Processing where Processing.ProcessingName = ?"
        cmd1 = New OleDbCommand(Tmpst1, scon)
        cmd1.Parameters.AddWithValue("ProcessingName", frm.Text1.Text)
        ' Holds the affected-row count, overwritten by each later delete.
        Dim NO_RECORD As Integer = cmd1.ExecuteNonQuery
        cmd1.Dispose()
        Tmp = "Delete * from ProcessingIndetail where ProcessingInDetail.ProcessingName = ?"
        cmd1 = New OleDbCommand(Tmp, scon)
        cmd1.Parameters.AddWithValue("ProcessingName", frm.Text1.Text)
        NO_RECORD = cmd1.ExecuteNonQuery
        cmd1.Dispose()
        Tmp1 = "Delete * from ProcessingOutdetail where ProcessingOutDetail.ProcessingName = ?"
        cmd1 = New OleDbCommand(Tmp1, scon)
        cmd1.Parameters.AddWithValue("ProcessingName", frm.Text1.Text)
        NO_RECORD = cmd1.ExecuteNonQuery
        cmd1.Dispose()

        ' The name is kept across the form-preparation call so it is shown again afterwards.
        CName = frm.Text1.Text
        frm.Text1.Text = ""
        Call Sk_PreparePrtocolForm(frm)
        frm.Text1.Text = CName
        frm.Text41.Focus()
        scon.Close()
        cn.Close()
    End Function

End Module
