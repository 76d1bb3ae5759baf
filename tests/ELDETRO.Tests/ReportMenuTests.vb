Imports ELDETRO

' Reports > Production Section (MDIFormNew.mnuProductionSection_Click → pmsdisplayMfgNew): the window's own menu
' item Listing Register > Washing Master List, clicked, runs ReportEssMfg.functionMising over the washing master that
' Washing Master (PmsConversionNet4 kfrmwasting) writes in the manufacturing file, and shows its rows in the grid.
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
End Class
