Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module Module16

    ' Salesperson on the credit note: 1 bill-wise, 2 product-wise, 0 none (parameter salespersonshow,
    ' where bill-wise is stored as -1 or 1).
    Public Function dmCheckSalesPersonTypeBillOrProductWise() As Integer
        On Error Resume Next
        Select Case Val(Convert.ToString(GetParameterDataTable("salespersonshow", False, 0)))
            Case -1, 1 : Return 1
            Case 2 : Return 2
        End Select
        Return 0
    End Function

    ' The journal made from a credit note is linked by an adjustvalue row ([type] P_Type, totype
    ' P_ToType, tono the note number, fromno the journal number). Removing the note (P_Status
    ' "DELETE", the only use) removes that journal and its link.
    Public Sub DMCreateJournalFromCredit(ByVal P_Mode As Integer, ByVal P_Pcode As Object, ByVal P_Crno As String, ByVal P_Amt As Double, ByVal P_Date As Object, ByVal P_Status As String, ByVal P_Narration As String, ByVal P_Type As Integer, ByVal P_ToType As String, ByVal P_Make As Boolean)
        On Error Resume Next
        If P_Status <> "DELETE" Then Exit Sub
        Using cn As New OleDbConnection(ADOStrcnn)
            cn.Open()
            Dim nos As New List(Of String)
            Dim cmd As New OleDbCommand("select fromno from adjustvalue where [type]=? and totype=? and tono=?", cn)
            cmd.Parameters.AddWithValue("?", P_Type)
            cmd.Parameters.AddWithValue("?", P_ToType)
            cmd.Parameters.AddWithValue("?", P_Crno)
            Using rd As OleDbDataReader = cmd.ExecuteReader()
                Do While rd.Read()
                    nos.Add(rd(0).ToString)
                Loop
            End Using
            For Each m As String In nos
                For Each t As String In New String() {"journaldetail", "journal"}
                    cmd = New OleDbCommand("delete from " & t & " where mno=?", cn)
                    cmd.Parameters.AddWithValue("?", m)
                    cmd.ExecuteNonQuery()
                Next
            Next
            cmd = New OleDbCommand("delete from adjustvalue where [type]=? and totype=? and tono=?", cn)
            cmd.Parameters.AddWithValue("?", P_Type)
            cmd.Parameters.AddWithValue("?", P_ToType)
            cmd.Parameters.AddWithValue("?", P_Crno)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
