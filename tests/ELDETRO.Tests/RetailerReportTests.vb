Imports ELDETRO

' Reports > Retailer Reports (MDIFormNew.SupplierReportToolStripMenuItem_Click → pmsdisplayRNew): the window's own
' menu item Reff By > Bill Wise, clicked, runs ReportEssNet.SK_DoctorSalePartyBillWise_MAIN (PmsEssReportRNet) over
' the sale bills of the period that name a referring doctor, and shows them in the window's grid by doctor and party.
Public Class RetailerReportTests
    Private Shared Function FindItem(items As Windows.Forms.ToolStripItemCollection, ParamArray path() As String) As Windows.Forms.ToolStripMenuItem
        For Each item In items.OfType(Of Windows.Forms.ToolStripMenuItem)()
            If item.Text.Replace("&", "") = path(0) Then
                If path.Length = 1 Then Return item
                Return FindItem(item.DropDownItems, path.Skip(1).ToArray())
            End If
        Next
        Return Nothing
    End Function

    <Fact>
    Public Sub RetailerWindowListsTheDoctorsBillsFromItsReffByMenu()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        pms.Db.Execute("Insert Into party (pcode, pname) Values (15, 'Ram Medicals')")
        pms.Db.Execute("Insert Into party (pcode, pname) Values (16, 'Shyam Stores')")
        pms.Db.Execute("Insert Into doctor (sno, pname) Values (1, 'Dr Mehta')")
        pms.Db.Execute("Insert Into doctor (sno, pname) Values (2, 'Dr Arora')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, doctorno) Values ('1', #04/02/2026#, 15, 100, 1)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, doctorno) Values ('2', #04/05/2026#, 16, 40, 2)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, doctorno) Values ('3', #04/07/2026#, 15, 60, 0)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, doctorno) Values ('4', #05/02/2026#, 15, 90, 1)")
        Dim mdi As New MDIFormNew
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            mdi.SupplierReportToolStripMenuItem.PerformClick()
            Windows.Forms.Application.DoEvents()
            Dim window = mdi.MdiChildren.OfType(Of pmsdisplayRNew)().Single()
            Try
                FindItem(window.MainMenu1.Items, "Reff By", "Bill Wise").PerformClick()

                Dim shown As New List(Of String)
                For Each row As Windows.Forms.DataGridViewRow In window.dg.Rows
                    If Not row.IsNewRow Then shown.Add(String.Join("|", row.Cells.Cast(Of Windows.Forms.DataGridViewCell)().Select(Function(c) CStr(c.Value))))
                Next
                Assert.Equal({"Dr Arora|Shyam Stores|2|05/04/2026|40.00",
                              "Dr Mehta|Ram Medicals|1|02/04/2026|100.00",
                              "Total||||140.00"}, shown)
                Assert.Empty(answers.Seen)
            Finally
                window.Dispose()
            End Try
        End Using
    End Sub
End Class
