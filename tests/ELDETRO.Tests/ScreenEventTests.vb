Imports System.Windows.Forms
Imports ELDETRO
Imports DAO = Microsoft.Office.Interop.Access.Dao

' Control events that nothing handled (shared/EVENTS.md, issue 13) on the screens FormEventTests and
' EntryFormEventTests leave out, fired through the forms that own them:
'   Reports > Salesman … (Extra1) > Multi Head > Purchase Register(Supplier) / Purchase R
'   Reports > Inventory / Stock & Account (Form11New) > Accounts > All Advance Registers > Sale Daily Monthly
'   Master > Product (Form4) > Product Wise Opening Stock; Sale (Form3) / Transfer Out (Form1101) discount boxes
'   Credit Note (Form12) adjustment bill; Settlement > Replacement Out (Form4103) line list
'   Replace In/Out (SK_FrmReplaceInOut) out-line OK; Utility > Data Maintenance Manager > Maintenance & Refresh (FrmMultiUtility)
'   Management Utilities > Mgt Heirarchy (SK_FrmDRAMSR); Parameters (Sk_FrmPara); Sale > other information (pmsFrmDistributionObj)
'   Print Control Panel's Window Print (PmsFrmDistributionPara) Accept
'   Purchase > Purchase Order (SK_FrmOrder) previous-order panel and Browse Product
Public Class ScreenEventTests
    Private Shared Sub Fire(target As Control, method As String, args As EventArgs)
        Dim found = target.GetType().GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public, Nothing, {args.GetType()}, Nothing)
        If found Is Nothing Then found = GetType(Control).GetMethod(method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        found.Invoke(target, {args})
    End Sub

    Private Shared Sub OpenCompany()
        CompanyFile.Open(CompanyFile.Create())
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto) Values ('Test Traders', #04/01/2026#, #03/31/2027#)")
        pms.Dbopen(0)
        pms.LoginOperator = "Administrator"
        pms.UseReportDateUniv = True
        pms.cdt1 = #4/1/2026#
        pms.cdt2 = #4/30/2026#
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
    End Sub

    ' Screens that make themselves children of the main window get a stand-in MDI window, given back afterwards.
    Private Shared Sub InMainWindow(work As Action)
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Try
            work()
        Finally
            pms.MDIForm1.Dispose()
            pms.MDIForm1 = mainWindow
        End Try
    End Sub

    Private Shared Function FlexRows(grid As Object) As String()
        Dim shown As New List(Of String)
        For r = 0 To grid.Rows - 1
            Dim cells As New List(Of String)
            For c = 0 To grid.Cols - 1
                cells.Add(grid.get_TextMatrix(r, c))
            Next
            shown.Add(String.Join("|", cells))
        Next
        Return shown.ToArray()
    End Function

    Private Shared Function Rows(sql As String) As List(Of String)
        Dim found = pms.Db.OpenRecordset(sql)
        Dim shown As New List(Of String)
        Do Until found.EOF
            Dim fields As New List(Of String)
            For i = 0 To found.Fields.Count - 1
                fields.Add(CStr(If(IsDBNull(found.Fields(i).Value), "", found.Fields(i).Value)))
            Next
            shown.Add(String.Join("|", fields))
            found.MoveNext()
        Loop
        Return shown
    End Function

    ' Extra1's Multi Head menu: the purchase registers its items now reach, in the window's own grid.
    <Fact>
    Public Sub SalesmanWindowsPurchaseRegistersFillItsGrid()
        OpenCompany()
        pms.Db.Execute("Insert Into party (pcode, pname, bstno) Values (11, 'Sun Pharma', '09AAA')")
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode, invno, invdate, prodtax, gross) Values ('1', #04/03/2026#, 11, 'P-7', #04/02/2026#, 12, 112)")
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode, invno, invdate, prodtax, gross) Values ('2', #04/20/2026#, 11, 'P-9', #04/19/2026#, 6, 56)")
        pms.Db.Execute("Insert Into purchase (sno, sdate, pcode, invno, invdate, prodtax, gross) Values ('3', #05/02/2026#, 11, 'P-12', #05/01/2026#, 1, 10)")
        Dim window As New Extra1
        Try
            window.mnupurchaseregistersupplier.PerformClick()
            Assert.Equal({"Supplier|GSTIN|Bills|Tax|Amount", "Sun Pharma|09AAA|2|18.00|168.00", "Total||2.00|18.00|168.00"}, FlexRows(window.MSHFlexGrid1))

            window.mnupurchaser.PerformClick()
            Dim shown = FlexRows(window.MSHFlexGrid1)
            Assert.Equal("Entry No|Date|Supplier|GSTIN|Bill No|Bill Date|Tax|Amount", shown(0))
            Assert.Equal(4, shown.Length)
        Finally
            window.Dispose()
        End Try
    End Sub

    ' Form11New > All Advance Registers > Sale Daily Monthly: register 1, the day totals of the period's sales, once the
    ' selection grid's first row is ticked (as its siblings, e.g. Credit Note Register Daily Monthly, require).
    <Fact>
    Public Sub StockAndAccountWindowsSaleDailyMonthlyListsTheDaysSales()
        OpenCompany()
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('1', #04/02/2026#, 1, 100)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('2', #04/02/2026#, 1, 50)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('3', #04/09/2026#, 1, 20)")
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross) Values ('4', #05/01/2026#, 1, 70)")
        Dim pick = ELDETRO.My.MyProject.Forms.SK_FrmCusparty
        pick.MSHFlexGrid1.Rows = 2 : pick.MSHFlexGrid1.Cols = 2
        pick.MSHFlexGrid1.set_TextMatrix(1, 1, "1")
        Dim window As New Form11New
        Try
            window.SaleMonthlyToolStripMenuItem.PerformClick()
            Assert.Equal({"Date|Bills|Amount", "02/04/2026|2|150.00", "09/04/2026|1|20.00", "Total|3.00|170.00"}, FlexRows(window.MSHFlexGrid1))
        Finally
            window.Dispose()
        End Try
    End Sub

    ' Master > Product: ticking Product Wise Opening Stock shows the Opening Stock frame, unticking hides it.
    <Fact>
    Public Sub ProductMasterOpeningStockTickShowsItsFrame()
        OpenCompany()
        Dim mainWindow = pms.MDIForm1
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        Using answers As New ModalAnswers(DialogResult.OK)
            Dim frm As New Form4
            Try
                frm.Show()
                Application.DoEvents()
                frm.Check1.CheckState = CheckState.Unchecked
                Assert.False(frm.Frame2.Visible)
                frm.Check1.CheckState = CheckState.Checked
                Assert.True(frm.Frame2.Visible)
                frm.Check1.CheckState = CheckState.Unchecked
                Assert.False(frm.Frame2.Visible)
            Finally
                frm.Dispose()
                pms.MDIForm1.Dispose()
                pms.MDIForm1 = mainWindow
            End Try
        End Using
    End Sub

    ' The discount percent boxes (txtDiscCommon 4-7) of the sale and transfer out screens: on the sale screen Enter on
    ' "M8" turns 8% of the MRP into a percent of the rate and other keys than digits, '-', '.', 'M' are refused; on
    ' transfer out, leaving a box works the combined discount (Text32) out again.
    <Fact>
    Public Sub DiscountBoxesTakeMrpDiscountsAndCombineOnLeave()
        OpenCompany()
        Dim sale As New Form3
        Try
            sale.Text43.Text = "100" : sale.Text8.Text = "80"
            sale.txtDiscCommon(4).Text = "M8"
            Dim refused As New KeyPressEventArgs("x"c)
            Fire(sale.txtDiscCommon(4), "OnKeyPress", refused)
            Assert.True(refused.Handled)
            Fire(sale.txtDiscCommon(4), "OnKeyPress", New KeyPressEventArgs(ChrW(13)))
            Assert.Equal("10", sale.txtDiscCommon(4).Text)
        Finally
            sale.Dispose()
        End Try

        InMainWindow(Sub()
                         Dim transferOut As New Form1101
                         transferOut.txtDiscCommon(4).Text = "10"
                         transferOut.txtDiscCommon(5).Text = "10"
                         transferOut.txtDiscCommon(5).BackColor = Drawing.Color.Lime
                         Fire(transferOut.txtDiscCommon(5), "OnLeave", EventArgs.Empty)
                         Assert.Equal(19.0, Val(transferOut.Text32.Text))
                         Assert.Equal(Drawing.Color.White.ToArgb(), transferOut.txtDiscCommon(5).BackColor.ToArgb())
                         transferOut.Dispose()
                     End Sub)
    End Sub

    ' Credit Note: picking the bill to adjust (Combo6) shows its date, amount, paid and rest, and proposes the rest.
    <Fact>
    Public Sub CreditNoteAdjustmentBillShowsItsRest()
        OpenCompany()
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('7', #04/05/2026#, 1, 500, 120)")
        pms.Mytable5 = pms.Db.OpenRecordset("sale", DAO.RecordsetTypeEnum.dbOpenTable)
        InMainWindow(Sub()
                         Dim frm As New Form12
                         frm.Combo6.Items.Add("7")
                         frm.Combo6.SelectedIndex = 0
                         Assert.Equal("05/04/2026|500.00|120.00|380.00|380.00", String.Join("|", frm.Text15.Text, frm.Text27.Text, frm.Text34.Text, frm.Text46.Text, frm.Text47.Text))
                         frm.Dispose()
                     End Sub)
    End Sub

    ' Settlement > Replacement Out: entering the line list starts at its first line, the parallel lists with it;
    ' double-clicking a line of the list takes it back into the entry boxes, as Enter does.
    <Fact>
    Public Sub ReplacementOutLineDoubleClickTakesTheLineBackForModify()
        Dim file = CompanyFile.Create()
        CompanyFile.Open(file)
        pms.fileName = file.Substring(0, file.Length - ".accdb".Length)
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, statecode) Values ('Main Branch', #04/01/" & (Today.Year - 1) & "#, #03/31/" & (Today.Year + 1) & "#, '09')")
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Insert Into taxplan (taxname, percent, orderby, applicablefor) Values ('GST 12', 12, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (1, 'Alpha Tab', 10, 1, 1)")
        pms.Db.Execute("Insert Into product (pno1, pname, pack1, pack2, unit) Values (2, 'Beta Syrup', 1, 1, 1)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (1, 1, 'A1', 10, 12, 10, 8)")
        pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity, mrp, salerate, purchaserate) Values (2, 1, 'B1', 5, 60, 50, 40)")
        pms.Dbopen()
        Dim frm As New Form4103
        frm.Text6.Text = Format(Now, "dd/MM/yyyy")
        pms.Menu4103 = 201
        ReplaceOutLoad(frm, 0)
        Using answers As New ModalAnswers(DialogResult.Yes)
            frm.Text5.Text = "1"
            frm.txtParty.Text = "CASH" : frm.txtPcode.Text = "1"
            For Each item In {({"Alpha Tab", "1", "A1", "3", "8"}), ({"Beta Syrup", "2", "B1", "2", "40"})}
                frm.txtPrd.Text = item(0) : frm.txtPno.Text = item(1) : frm.Text13.Text = item(2)
                frm.Text23.Text = item(3) : frm.Text8.Text = item(4) : frm.Text9.Text = CStr(Val(item(3)) * Val(item(4)))
                frm.Combo10.Text = "GST 12"
                frm.Command1.PerformClick()
            Next
            Assert.Equal(2, frm.List1.Items.Count)
            frm.List1.SelectedIndex = 1 : frm.List3.SelectedIndex = 1
            Fire(frm.List1, "OnEnter", EventArgs.Empty)
            Assert.Equal("0|0", frm.List1.SelectedIndex & "|" & frm.List3.SelectedIndex)
            frm.List1.SelectedIndex = 1
            Fire(frm.List1, "OnDoubleClick", EventArgs.Empty)
            Assert.Equal("Beta Syrup|B1|2|1", String.Join("|", frm.txtPrd.Text, frm.Text13.Text, frm.Text23.Text, frm.List1.Items.Count))
            frm.Close()
        End Using
    End Sub

    ' Replace In/Out: the out line's OK works the line amount out and, with no out number yet, asks for it.
    <Fact>
    Public Sub ReplaceOutLineOkTotalsTheLineAndAsksForTheOutNumber()
        OpenCompany()
        InMainWindow(Sub()
                         Using answers As New ModalAnswers(DialogResult.OK)
                             Dim frm As New SK_FrmReplaceInOut
                             frm.Text54.Text = "3" : frm.Text51.Text = "8"
                             frm.Text37.Text = "" : frm.Text52.Text = ""
                             Fire(frm.Command10, "OnClick", EventArgs.Empty)
                             Assert.Equal("24.00", frm.Text52.Text)
                             Assert.Contains(answers.Seen, Function(s) s.EndsWith("Please Enter Out No. ???"))
                             frm.Dispose()
                         End Using
                     End Sub)
    End Sub

    ' Utility > Data Maintenance Manager > Maintenance & Refresh Database (FrmMultiUtility): Change Tax Plan and Change
    ' Master Rate open the utility screen in their mode, as the Utility menu's Old choice does; More utilities > Delete
    ' Product Batches With Zero Stock and Non-Transaction deletes only the zero-stock batches no transaction names.
    <Fact>
    Public Sub MultiUtilityOpensTheUtilityScreenAndDeletesUntransactedEmptyBatches()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.OK)
            Dim multi As New FrmMultiUtility
            Try
                Fire(multi.Label29, "OnClick", EventArgs.Empty)
                Dim utility = ELDETRO.My.MyProject.Forms.Utility
                Assert.True(utility.Visible)
                Assert.Equal("Change Tax Plan|-3333", utility.Text & "|" & pms.Menu_Renamed)
                utility.Close()

                Fire(multi.Label7, "OnClick", EventArgs.Empty)
                utility = ELDETRO.My.MyProject.Forms.Utility
                Assert.Equal("Change Master Rate|-3334", utility.Text & "|" & pms.Menu_Renamed)
                utility.Close()

                pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity) Values (11, 1, 'OLD', 0)")
                pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity) Values (11, 2, 'SOLD', 0)")
                pms.Db.Execute("Insert Into stock (pno1, pno2, batchno, quantity) Values (11, 3, 'LEFT', 5)")
                pms.Db.Execute("Insert Into saledetail (invno, pno1, batchno, quantity) Values ('1', 11, 'SOLD', 2)")
                multi.DeleteProductBatchesWithZeroStockAndNonTransactionToolStripMenuItem.PerformClick()
                Assert.Contains(answers.Seen, Function(s) s.StartsWith("Untransacted Batch With Zero Stock Found"))
                Assert.Equal({"LEFT", "SOLD"}, Rows("Select batchno From stock Where pno1 = 11 Order By batchno"))
            Finally
                multi.Dispose()
            End Try
        End Using
    End Sub

    ' Utility > Other Utility > Management Utilities > Mgt Heirarchy (SK_FrmDRAMSR): the screen opens on the next free
    ' numbers, Accept of the D.S.M frame saves the D.S.M and moves to the next number, Delete removes a D.S.M with no
    ' R.S.M under it, Close closes.
    <Fact>
    Public Sub DsmScreenOpensOnTheNextNumberAcceptSavesAndDeleteRemovesTheDsm()
        OpenCompany()
        pms.G_Con.Execute("Insert Into dsm (dsmno, dsmname) Values (1, 'East')")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen = ELDETRO.My.MyProject.Forms.SK_FrmDRAMSR
            screen.Show()
            Application.DoEvents()
            Assert.Equal("2|Accept", screen.Text1.Text & "|" & screen.Command2.Text)
            screen.Text2.Text = "North"
            screen.Command2.PerformClick()
            Assert.Contains(answers.Seen, Function(s) s.EndsWith("Accept ???" & Chr(13) & "Are You Sure ?"))
            Assert.Equal({"1|East", "2|North"}, Rows("Select dsmno, dsmname From dsm Order By dsmno"))
            Assert.Equal("3", screen.Text1.Text)
            screen.Text1.Text = "1"
            screen.Command1.PerformClick()
            Assert.Equal({"2|North"}, Rows("Select dsmno, dsmname From dsm Order By dsmno"))
            screen.Command3.PerformClick()
            Assert.False(screen.Visible)
        End Using
    End Sub

    ' Sale's other information (pmsFrmDistributionObj): "!" opens the field captions for editing, "<" stores them
    ' under the caller's key, and the next such window shows them.
    <Fact>
    Public Sub OtherInformationCaptionButtonStoresTheCaptionsTheNextWindowShows()
        OpenCompany()
        Dim frm As New pmsFrmDistributionObj
        frm.lblCallerForm.Text = "SALE"
        Fire(frm.Command5, "OnClick", EventArgs.Empty)
        Assert.False(frm._txtLabel_0.ReadOnly)
        frm._txtLabel_0.Text = "LR No."
        Fire(frm.Command5, "OnClick", EventArgs.Empty)
        Assert.True(frm._txtLabel_0.ReadOnly)
        Assert.StartsWith("LR No.|PMS|", Rows("Select FIELDVALUE3 From parameter2 Where fieldname1 = 'SALE_DISTCTRLOBJECT'").Single())
        frm.Dispose()
        Dim nextOne As New pmsFrmDistributionObj
        nextOne.lblCallerForm.Text = "SALE"
        nextOne.Show()
        Application.DoEvents()
        Assert.Equal("LR No.", nextOne._txtLabel_0.Text)
        nextOne.Dispose()
    End Sub

    ' Parameters: entering an option shows its help in Label5, leaving it clears the help.
    <Fact>
    Public Sub ParameterOptionShowsItsHelpWhileEntered()
        OpenCompany()
        InMainWindow(Sub()
                         Dim frm As New Sk_FrmPara
                         Fire(frm.ChkAutoAdjustment, "OnEnter", EventArgs.Empty)
                         Assert.StartsWith("Auto Adjustment Of Bills In Money Receipt", frm.Label5.Text)
                         Fire(frm.ChkAutoAdjustment, "OnLeave", EventArgs.Empty)
                         Assert.Equal("", frm.Label5.Text)
                         Fire(frm.chkMaster, "OnEnter", EventArgs.Empty)
                         Assert.StartsWith("STOPONMASTER:->", frm.Label5.Text)
                         Fire(frm.chkFree, "OnEnter", EventArgs.Empty)
                         Assert.StartsWith("STOP ON FREE:->", frm.Label5.Text)
                         frm.Dispose()
                     End Sub)
    End Sub

    ' Mgt Heirarchy: Close lights orange under the mouse as on focus; the mouse on the form turns it green again.
    <Fact>
    Public Sub MgtHeirarchyCloseLightsUnderTheMouseUntilTheMouseIsOnTheForm()
        OpenCompany()
        Dim screen As New SK_FrmDRAMSR
        Fire(screen.Command3, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.Equal(Drawing.ColorTranslator.FromOle(&H80FF).ToArgb(), screen.Command3.BackColor.ToArgb())
        Fire(screen, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 5, 5, 0))
        Assert.Equal(Drawing.ColorTranslator.FromOle(&HFF00).ToArgb(), screen.Command3.BackColor.ToArgb())
        screen.Dispose()
    End Sub

    ' Print Control Panel, Window Print: Esc on Accept goes back to the invoice type.
    <Fact>
    Public Sub WindowPrintAcceptEscapeGoesBackToTheInvoiceType()
        OpenCompany()
        InMainWindow(Sub()
                         pms.MDIForm1.Show()
                         Dim screen As New PmsFrmDistributionPara With {.MdiParent = pms.MDIForm1}
                         screen.Show()
                         screen.TabControl1.SelectedTab = screen.TabPage10
                         Application.DoEvents()
                         screen.BtnAccept.Focus()
                         Press(screen.BtnAccept, Keys.Escape)
                         Assert.Same(screen.CmbInvoceType, screen.ActiveControl)
                         screen.Dispose()
                     End Sub)
    End Sub

    ' Purchase Order: the previous-order panel follows the mouse dragged by its title until the button is let go;
    ' Browse Product offers the products the grid does not hold, as Insert in the grid does.
    <Fact>
    Public Sub PurchaseOrderPreviousOrderPanelDragsAndBrowseProductOffersTheProducts()
        OpenCompany()
        pms.Db.Execute("Insert Into parameter (godown, useexpdate, negativebilling) Values (0, 0, 0)")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, city, statecode, debit, credit) Values (21, 'Shyam Pharma', 2, 'Agra', '09', 0, 0)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (1, 'Alpha Tab', '1', 10, 1, 5)")
        pms.Db.Execute("Insert Into product (pno1, pname, pno, pack1, pack2, company) Values (2, 'Beta Syrup', '2', 1, 1, 5)")
        pms.Dbopen()
        InMainWindow(Sub()
                         pms.MDIForm1.Show()
                         Dim screen As New SK_FrmOrder With {.MdiParent = pms.MDIForm1}
                         Using New ModalAnswers(DialogResult.Yes)
                             OrderLoad(screen)
                         End Using
                         screen.framePrvOrd.Visible = True
                         Dim start = screen.framePrvOrd.Location
                         Fire(screen.Label39, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 10, 5, 0))
                         Fire(screen.Label39, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, 40, 25, 0))
                         Fire(screen.Label39, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, 40, 25, 0))
                         Fire(screen.framePrvOrd, "OnMouseMove", New MouseEventArgs(MouseButtons.None, 0, 90, 90, 0))
                         Assert.Equal(New Drawing.Point(start.X + 30, start.Y + 20), screen.framePrvOrd.Location)

                         screen.MSHFlexGrid1.Rows = 1
                         Dim offered As New List(Of String)
                         Using New WhenShown(Function(f) TypeOf f Is SK_FrmMulticolMultiSelection,
                                             Sub(shown)
                                                 Dim grid = CType(shown, SK_FrmMulticolMultiSelection).MSHFlexGrid1
                                                 For r = 1 To grid.Rows - 1
                                                     offered.Add(grid.get_TextMatrix(r, 3))
                                                 Next
                                                 shown.DialogResult = DialogResult.Cancel
                                             End Sub)
                             Fire(screen.Command6, "OnClick", EventArgs.Empty)
                         End Using
                         Assert.Equal({"Alpha Tab", "Beta Syrup"}, offered)
                         Using New ModalAnswers(DialogResult.Yes)
                             screen.Close()
                         End Using
                     End Sub)
    End Sub
End Class
