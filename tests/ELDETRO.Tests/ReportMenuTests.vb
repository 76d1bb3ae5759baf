Imports ELDETRO

' Reports > Production Section (MDIFormNew.mnuProductionSection_Click → pmsdisplayMfgNew): the window's own menu
' item Listing Register > Washing Master List, clicked, runs ReportEssMfg.functionMising over the washing master that
' Washing Master (PmsConversionNet4 kfrmwasting) writes in the manufacturing file, and shows its rows in the grid;
' Production > Rejection Price List runs ReportEssMfg.RejectionPriceList over the rejected quantity and rate that the
' processing entry (Sk_ModProcess) saves with each batch of the period.
Public Class ReportMenuTests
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
    Public Sub ProductionWindowListsTheWashingMasterFromItsMenu()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsM"), "", "")
        Dim cn As New ADODB.Connection
        cn.Open(Module10.PmsConMfg)
        cn.Execute("Insert Into wasting (Sno, Sname) Values ('2', 'Vessel Rinse')")
        cn.Execute("Insert Into wasting (Sno, Sname) Values ('1', 'Floor Wash')")
        cn.Close()
        Dim mdi As New MDIFormNew
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            mdi.mnuProductionSection.PerformClick()
            Windows.Forms.Application.DoEvents()
            Dim window = mdi.MdiChildren.OfType(Of pmsdisplayMfgNew)().Single()
            Try
                FindItem(window.MainMenu1.Items, "Listing Register", "Washing Master List").PerformClick()

                Dim shown As New List(Of String)
                For Each row As Windows.Forms.DataGridViewRow In window.dg.Rows
                    If Not row.IsNewRow Then shown.Add(CStr(row.Cells(0).Value) & "|" & CStr(row.Cells(1).Value))
                Next
                Assert.Equal({"1|Floor Wash", "2|Vessel Rinse"}, shown)
                Assert.Empty(answers.Seen)
            Finally
                window.Dispose()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ProductionWindowListsTheRejectedBatchesOfThePeriodWithTheirRate()
        CompanyFile.Open(CompanyFile.Create())
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsM"), "", "")
        Dim cn As New ADODB.Connection
        cn.Open(Module10.PmsConMfg)
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('7', #04/12/2026#, 'B7', 4, 12.5)")
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('5', #04/03/2026#, 'B5', 2, 10)")
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('6', #04/08/2026#, 'B6', 0, 10)")
        cn.Execute("Insert Into processing (processingname, dateofprocessing, BatchNo, RejQty, rejrate) Values ('8', #05/02/2026#, 'B8', 3, 10)")
        cn.Close()
        Dim mdi As New MDIFormNew
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            mdi.mnuProductionSection.PerformClick()
            Windows.Forms.Application.DoEvents()
            Dim window = mdi.MdiChildren.OfType(Of pmsdisplayMfgNew)().Single()
            Try
                ' Two top menus are captioned Production; the report stands under one of them.
                window.MainMenu1.Items.OfType(Of Windows.Forms.ToolStripMenuItem)().Where(Function(m) m.Text = "Production") _
                    .SelectMany(Function(m) m.DropDownItems.OfType(Of Windows.Forms.ToolStripMenuItem)()) _
                    .Single(Function(m) m.Text = "Rejection Price List").PerformClick()

                Dim shown As New List(Of String)
                For Each row As Windows.Forms.DataGridViewRow In window.dg.Rows
                    If Not row.IsNewRow Then shown.Add(String.Join("|", row.Cells.Cast(Of Windows.Forms.DataGridViewCell)().Select(Function(c) CStr(c.Value))))
                Next
                Assert.Equal({"03/04/2026|5|B5|2.00|10.00|20.00",
                              "12/04/2026|7|B7|4.00|12.50|50.00",
                              "Total|||6.00||70.00"}, shown)
                Assert.Empty(answers.Seen)
            Finally
                window.Dispose()
            End Try
        End Using
    End Sub
End Class
