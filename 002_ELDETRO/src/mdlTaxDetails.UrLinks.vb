Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Module mdlTaxDetails

    ''' <summary>
    ''' Links every table of the user-rights file (urFile, no extension) into the company file
    ''' and then reads each link once. Returns False with the tables that cannot be read in errMsg.
    ''' </summary>
    Public Function JK_RepairAndVerifyDorlelioUrLinks(ByVal companyFile As String, ByVal urFile As String, ByRef errMsg As String) As Boolean
        errMsg = ""
        Dim names As New List(Of String)
        Try
            Using cn As New OleDbConnection(JK_BuildAccdbConnectionString(urFile & ".accdb", JK_GetRuntimeAccdbPassword(urFile & ".accdb", D_pwd), ""))
                cn.Open()
                For Each r As DataRow In cn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables, New Object() {Nothing, Nothing, Nothing, "TABLE"}).Rows
                    names.Add(r.Item(2).ToString)
                Next
            End Using
        Catch ex As Exception
            errMsg = urFile & ".accdb: " & ex.Message
            Return False
        End Try
        For Each t As String In names
            CreateLinkTablejk(t, urFile)
        Next
        Try
            Using cn As New OleDbConnection(JK_BuildAccdbConnectionString(companyFile & ".accdb", JK_GetRuntimeAccdbPassword(companyFile & ".accdb", D_pwd), ""))
                cn.Open()
                For Each t As String In names
                    Try
                        Using cmd As New OleDbCommand("select count(*) from [" & t & "]", cn)
                            cmd.ExecuteScalar()
                        End Using
                    Catch ex As Exception
                        errMsg &= t & ": " & ex.Message & vbCrLf
                    End Try
                Next
            End Using
        Catch ex As Exception
            errMsg &= companyFile & ".accdb: " & ex.Message
        End Try
        Return errMsg = ""
    End Function

End Module
