Imports ELDETRO
Imports DAO = Microsoft.Office.Interop.Access.Dao

' Opening a company: JK_DataBaseParentCheck ties each side file (its ParentNode) to the company file (its ParentMaster) over OleDb.
Public Class ParentNodeCheckTests
    Private Shared Function Rows(file As String, sql As String) As List(Of String)
        Dim found As New List(Of String)
        Dim db As DAO.Database = New DAO.DBEngine().Workspaces(0).OpenDatabase(file, False, False, "")
        Dim rs = db.OpenRecordset(sql)
        Do While Not rs.EOF
            found.Add(rs.Fields(0).Value.ToString() & "|" & rs.Fields(1).Value.ToString())
            rs.MoveNext()
        Loop
        rs.Close()
        Return found
    End Function

    <Fact>
    Public Sub AnUnlinkedSideFileGetsOneLinkWrittenOnBothSides()
        Dim master = CompanyFile.Create()
        Dim company = CompanyFile.Create("st_pmswt")
        Const provider As String = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source="

        Assert.True(New JK_DataBaseParentCheck().JK_CheckParentNodeIsValid(provider & master, provider & company))
        Assert.True(New JK_DataBaseParentCheck().JK_CheckParentNodeIsValid(provider & master, provider & company))

        Dim node = Rows(company, "select sno, DbID from ParentNode")
        Assert.Single(node)
        Assert.Equal(node, Rows(master, "select sno, DbID from ParentMaster"))
    End Sub
End Class
