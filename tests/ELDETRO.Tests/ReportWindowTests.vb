Imports ELDETRO

' Reports > Inventory / Stock & Account (MDIFormNew.mnuutlrptana → Form11New) and Reports > Salesman
' (mnuutlrptanareportff → Extra1New): the report window's menu bar shows every menu on screen and reaches the reports
' its handlers run (Accounts > Account Books > Sale > Sale Register (Date Wise) → PmsEssac4.SalesRegisterDateWise_Main).
Public Class ReportWindowTests
    Private Shared Function FindItem(items As Windows.Forms.ToolStripItemCollection, ParamArray path() As String) As Windows.Forms.ToolStripMenuItem
        For Each item In items.OfType(Of Windows.Forms.ToolStripMenuItem)()
            If item.Text.Replace("&&", vbNullChar).Replace("&", "").Replace(vbNullChar, "&") = path(0) Then
                If path.Length = 1 Then Return item
                Return FindItem(item.DropDownItems, path.Skip(1).ToArray())
            End If
        Next
        Return Nothing
    End Function

    Private Shared Function OpenFromMainMenu(Of T As Windows.Forms.Form)(click As Func(Of MDIFormNew, Windows.Forms.ToolStripMenuItem)) As T
        Dim mdi As New MDIFormNew
        Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
            click(mdi).PerformClick()
        End Using
        Windows.Forms.Application.DoEvents()
        Return mdi.MdiChildren.OfType(Of T)().Single()
    End Function

    <Fact>
    Public Sub StockAndAccountWindowShowsItsAccountsMenuOnScreenAndItsSaleRegisterByDate()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Delete From party Where pcode = 5")   ' the template's default account gives way
        pms.Db.Execute("Insert Into party (pcode, pname, city) Values (5, 'Ram Medicals', 'Agra')")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('1', #04/02/2026#, 5, 100, 40)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('2', #04/09/2026#, 5, 50, 0)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('3', #05/01/2026#, 5, 70, 0)")
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Windows.Forms.Form With {.IsMdiContainer = True}
        Dim window = OpenFromMainMenu(Of Form11New)(Function(m) m.mnuutlrptana)
        Try
            Dim menuPanel = window.ToolStripContainer1.TopToolStripPanel
            For Each top In {"GST Report", "AccountS"}
                Dim item = FindItem(window.MainMenu1.Items, top)
                Assert.True(item.Placement = Windows.Forms.ToolStripItemPlacement.Main AndAlso item.Bounds.Right <= menuPanel.Width, top & " at " & item.Bounds.ToString() & " in a panel " & menuPanel.Width & " wide")
            Next

            Dim salesDateWise = FindItem(window.MainMenu1.Items, "AccountS", "Account Books", "Sale", "Sale Register (Date Wise)")
            Using answers As New ModalAnswers(Windows.Forms.DialogResult.OK)
                salesDateWise.PerformClick()
            End Using
            Dim grid = window.MSHFlexGrid1
            Dim shown As New List(Of String)
            For r = 0 To grid.Rows - 1
                shown.Add(grid.get_TextMatrix(r, 0) & "|" & grid.get_TextMatrix(r, 1) & "|" & grid.get_TextMatrix(r, 3))
            Next
            Assert.Equal({"Date|Bills|Amount", "02/04/2026|1|100.00", "09/04/2026|1|50.00", "Total|2.00|150.00"}, shown)
        Finally
            window.Dispose()
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = mainWindow
        End Try
    End Sub

    <Fact>
    Public Sub SalesmanWindowReachesItsReportsFromItsMenus()
        CompanyFile.Open(CompanyFile.Create())
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Windows.Forms.Form With {.IsMdiContainer = True}
        Dim window = OpenFromMainMenu(Of Extra1New)(Function(m) m.mnuutlrptanareportff)
        Try
            Dim menu = window.MainMenu1.Items
            Assert.Same(window.mnurptsalesmanwisebyproduct, FindItem(menu, "Sales Man Wise Report", "Sales Man By Product"))
            Assert.Same(window.mnurptsalesmanwisebillcoll, FindItem(menu, "Collection", "Bill Collection Report"))
            Assert.Same(window.mnurptgodownwisesalesstockstatementdetail, FindItem(menu, "Godown Wise", "Sales & Stock Statement", "All", "Detail"))
            Assert.Same(window.mnuImportWebOrder, FindItem(menu, "ECom Order", "Import", "Import Web Order"))
            Assert.Same(window.mnurptMYearSelection, FindItem(menu, "Multi Year", "Multi Year Selection"))
        Finally
            window.Dispose()
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = mainWindow
        End Try
    End Sub
End Class
