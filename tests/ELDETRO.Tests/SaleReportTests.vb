Imports ELDETRO

' Reports > Sale > Bill Wise All (Form11New → PmsEssReportNet.ReportEssNet): the period's bills in the window's grid
' with a Total row, and the report's entry pushed onto DispRecord for the stack browser; Enter on the grid marks
' the current column's first row red (MSHFlexGrid1_KeyPressEvent).
Public Class SaleReportTests
    <Fact>
    Public Sub BillWiseSaleReportShowsThePeriodsBillsWithTheirBalance()
        Dim company = CompanyFile.Create()
        CompanyFile.Open(company)
        pms.Db.Execute("Insert Into party (pcode, pname, city) Values (11, 'Ram Medicals', 'Agra')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('2', #04/09/2026#, 11, 50, 0)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('1', #04/02/2026#, 11, 100, 40)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('3', #05/01/2026#, 11, 70, 0)")
        Dim window As New Form11New
        Dim record(100, 40) As Object

        Dim result = New PmsEssReportNet.ReportEssNet().SaleReportBillAll_Main_Fast(window, pms.ADOStrcnn, True, #4/1/2026#, #4/30/2026#, -1, record, "Owner", "", "", 0)

        Assert.Equal(0, CInt(result("1")))
        Assert.StartsWith("Bill Wise Sale Report All|", CStr(result("2")(0, 0)))
        Dim grid = window.MSHFlexGrid1
        Dim shown As New List(Of String)
        For r = 1 To grid.Rows - 1
            shown.Add(grid.get_TextMatrix(r, 0) & "|" & grid.get_TextMatrix(r, 1) & "|" & grid.get_TextMatrix(r, 2) & "|" & grid.get_TextMatrix(r, 6))
        Next
        Assert.Equal({"1|02/04/2026|Ram Medicals|60.00", "2|09/04/2026|Ram Medicals|50.00", "Total|||110.00"}, shown)

        grid.Row = 2
        grid.Col = 2
        grid.GetType().GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(grid, {New Windows.Forms.KeyPressEventArgs(ChrW(13))})
        Assert.Equal("1|2|" & Drawing.Color.Red.ToArgb(), grid.Row & "|" & grid.Col & "|" & grid.CellBackColor.ToArgb())
    End Sub
End Class
