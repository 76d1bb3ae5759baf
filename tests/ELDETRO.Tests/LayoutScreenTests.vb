Imports System.Windows.Forms
Imports ELDETRO

' The screens whose layout was rebuilt (issue 12), each opened as its menu handler opens it, filled and saved
' through its own button, and read back from the company file:
' Account > Money Receipt (Bill Wise) (mnusalebillwisecoll_Click → Sk_FrmBillCollection, Load →
' SK_OpenBillCollectionForm lists the pending bills, Accept = Command3 → Sk_AcceptCurrBillColl);
' Purchase > Purchase Scheme Circular (mnupurschcirent_Click: Menu1003 1001, CompanySchemeLoad(Form1003), a line by
' Command1, Accept = Command2 → CompanySchemeAdd);
' Sale > Doctor Prescription (kfrm150708, Accept = Command1 → K_EditAdd_150708);
' Utility > Other Utility > Custom Forms & Reports > Form Master (mnuutlcustomformmaster_Click → Sk_FrmPartyQCmaster, a text
' box drawn with Command8 and a click on the canvas Picture7, Accept = Command2 → SK_AcceptQCmasterno);
' … > Custom Form Entry (mnuutlcustomformentry_Click → Sk_FrmPartyQCEntry on a saved design, Accept = Command2 →
' Sk_AcceptQCentrySno);
' Master Creation > Monthly Rental > Rental Master (PropertyMasterToolStripMenuItem_Click → frmPropertyMaster, Save =
' cmdSave) and > Rental Billing (PropertyBillingToolStripMenuItem_Click → frmPropertyBillGeneration: a charge by btnOk,
' the block's properties listed by btnshowrecord, invoice numbers by btnGeneratebill, Save = btnsavebill);
' Services > Print Control Panel, style Old (mnuservicesdpara_Click → PmsFrmDistributionPara, Accept = ButtonAccept →
' RK_BillControlAdd, RK_BillHeaderAdd …);
' the old main window's Reports > Territory / Management Reports (MDIFormOld.mnuutlrptanamanagement → Form111) >
' Mgtlist > All (mnumgtlistall_Click → PmsMGTReportNet4.listing_Main);
' Reports > Production Section (pmsdisplayMfgNew) > Other Master > PRODUCTIONSECTION (→ SK_FrmProtocol, products in
' and out added by their OK labels Command4/Command5, Accept = Command2 → SK_AcceptBatchtableSno into the
' manufacturing file).
Public Class LayoutScreenTests
    ' A company of this financial year (the company row the new-company wizard writes) and its invoice-number
    ' pool file (st_pmswt, reached through ADOStrcnn3), with a party of its own.
    Private Shared Sub OpenCompany(ParamArray templates As String())
        CompanyFile.Open(CompanyFile.Create(templates))
        pms.ADOStrcnn3 = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmswt"), "", "")
        ' G_con1 is opened beside G_Con when the program opens a company (several screens write through it).
        Dim field = GetType(KbModCommonForAll).GetField("G_con1")
        field.SetValue(Nothing, Activator.CreateInstance(field.FieldType, pms.ADOStrcnn))
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto, prodid) Values ('Test Traders', #" & Today.AddMonths(-6).ToString("MM/dd/yyyy") & "#, #" & Today.AddMonths(6).ToString("MM/dd/yyyy") & "#, 1)")
        pms.Db.Execute("Insert Into party (pcode, pname, accounttype, debit, credit) Values (11, 'Ram Medicals', 1, 0, 0)")
        pms.Dbopen(0)
        pms.MDIForm1 = New Form With {.IsMdiContainer = True}
        pms.MDIForm1.Show()   ' the main window is up when a menu item opens a screen
    End Sub

    ' The next number is proposed by a worker thread that writes it into the screen's number box.
    Private Shared Function ProposedNumber(box As TextBox) As String
        Dim waited = Stopwatch.StartNew()
        Do While box.Text = "" AndAlso waited.ElapsedMilliseconds < 20000
            Application.DoEvents()
        Loop
        Return box.Text
    End Function

    Private Shared Sub Press(button As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(button, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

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

    <Fact>
    Public Sub BillWiseCollectionOfAPendingBillIsSavedAsAReceiptAndMarksTheBillPaid()
        OpenCompany()
        pms.Db.Execute("Insert Into sale (invno, invdate, pcode, gross, paid) Values ('A1', #" & Today.ToString("MM/dd/yyyy") & "#, 11, 500, 0)")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen As New Sk_FrmBillCollection()
            screen.Show()
            Application.DoEvents()
            Dim number = ProposedNumber(screen.Text1)
            screen.Text15.Text = "A"   ' the bill number typed lists the pending bills it starts
            Assert.Equal(2, screen.MSHFlexGrid1.Rows)
            Assert.Equal("A1", screen.MSHFlexGrid1.get_TextMatrix(1, 15))
            screen.MSHFlexGrid1.set_TextMatrix(1, 6, "500")
            screen.MSHFlexGrid1.set_TextMatrix(1, 8, "CASH")
            Sk_ModBillCollection.SK_GetTotalBillCollection(screen)

            Press(screen.Command3)
            screen.Close()

            Assert.Equal("1", number)
            Assert.Equal({"1"}, Rows("Select sno From billadjustment"))
            Assert.Equal({"A1|500"}, Rows("Select invno, paid From sale"))
            Assert.Equal({"Cr|11|500|", "Dr|1||500"}, Rows("Select acctype, pcode, cramount, dramount From moneydetail Order By acctype"))
        End Using
        pms.MDIForm1.Close()
    End Sub

    <Fact>
    Public Sub SchemeCircularLineAddedOnTheScreenIsSavedWithTheScheme()
        OpenCompany()
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (7, 7, 'Paracetamol 500')")
        Using answers As New ModalAnswers(DialogResult.Yes)
            pms.Menu1003 = 1001
            Dim screen As New Form1003()
            screen.MdiParent = pms.MDIForm1
            CompanySchemeLoad(screen, 1)
            Assert.Equal("1", screen.Text1.Text)
            screen.TxtCompany.Text = "Ram Medicals" : screen.txtcompanyno.Text = "11"
            screen.txtfdate.Text = Format(Today, "dd/MM/yyyy") : screen.txttdate.Text = Format(Today.AddDays(30), "dd/MM/yyyy")
            screen.TextPrd.Text = "Paracetamol 500" : screen.textprdno.Text = "7"
            screen.Text4.Text = "10" : screen.Text5.Text = "1"
            screen.Text6.Text = Format(Today, "dd/MM/yyyy") : screen.Text7.Text = Format(Today.AddDays(30), "dd/MM/yyyy")
            Press(screen.Command1)
            Assert.Equal("1", screen.Text8.Text)

            Press(screen.Command2)
            screen.Close()
        End Using
        Assert.Equal({"1|11|1|PurchaseRate"}, Rows("Select sno, pcode, noofitem, calculationon From companyscheme"))
        Assert.Equal({"1|7|10|1"}, Rows("Select sno, pno1, quantity, free From companyschemedetail"))
        pms.MDIForm1.Close()
    End Sub

    <Fact>
    Public Sub DoctorPrescriptionIsSavedThroughItsAcceptButton()
        OpenCompany("st_pmsw", "st_pmsur")   ' the prescriptions are kept in the tables of st_pmsur
        pms.Db.Execute("Insert Into doctor (sno, pname) Values (3, 'Dr Sen')")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen = Global.ELDETRO.My.MyProject.Forms.kfrm150708
            screen.MdiParent = pms.MDIForm1
            screen.Show()
            Application.DoEvents()
            screen.Text12.Text = "NEW"
            screen.Text6.Text = "Mohan Das"
            screen.Text14.Text = "R7"
            screen.Option1.Checked = True
            screen.Text16.Text = "Dr Sen" : screen.Text17.Text = "3"
            screen.Text4.Text = "Fever"
            screen.Text9.Text = "Paracetamol 500 twice a day"
            screen.Text28.Text = Format(Today.AddDays(10), "dd/MM/yyyy")

            Press(screen.Command1)
            screen.Close()
        End Using
        Assert.Equal({"N-1|3|R7|Mohan Das|Fever|Paracetamol 500 twice a day"}, Rows("Select sno, doctorname, regno, patientname, problem, prescription From doctorprescription"))
        pms.MDIForm1.Close()
    End Sub
    <Fact>
    Public Sub CustomQCFormDrawnOnTheMasterIsSavedWithItsFields()
        OpenCompany()
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim screen = Global.ELDETRO.My.MyProject.Forms.Sk_FrmPartyQCmaster
            screen.MdiParent = pms.MDIForm1
            screen.Show()
            Application.DoEvents()
            Assert.Equal("1", screen.Text1.Text)
            screen.Text2.Text = "Dispatch QC" : screen.Text3.Text = "100" : screen.Text4.Text = "QC"
            Press(screen.Command8)   ' the text box tool, then a click on the canvas places one
            GetType(Control).GetMethod("OnMouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(screen.Picture7, {New MouseEventArgs(MouseButtons.Left, 1, 40, 30, 0)})

            Press(screen.Command2)
            screen.Close()
        End Using
        Assert.Equal({"1|Dispatch QC|QC|100"}, Rows("Select sno, formname, prefix, startno From qcmaster"))
        Assert.Equal({"1|TXT|TextBox1|40|30"}, Rows("Select sno, type, designtext, [left], [top] From qcmasterdetail"))
        pms.MDIForm1.Close()
    End Sub
    <Fact>
    Public Sub QCEntryOnAFormDesignedInTheMasterIsSavedWithItsFieldValues()
        OpenCompany()
        pms.Db.Execute("Insert Into qcmaster (sno, formname, prefix, startno) Values ('1', 'Dispatch QC', 'QC', 1)")
        pms.Db.Execute("Insert Into qcmasterdetail (sno, type, designtext, viewtext, [left], [top], height, width, tabindex, alignment) Values ('1', 'TXT', 'TextBox1', 'Moisture', 40, 30, 20, 100, 0, 0)")
        Using answers As New ModalAnswers(DialogResult.No)
            Dim screen = Global.ELDETRO.My.MyProject.Forms.Sk_FrmPartyQCEntry
            screen.Show()
            Application.DoEvents()
            Assert.Equal("Dispatch QC", screen.Text21.Text)
            Dim number = screen.Text1.Text
            Assert.NotEqual("", number)
            screen.Text19.Text = "Ram Medicals" : screen.Text2.Text = "11"
            screen.Text5(1).Text = "12.5"

            Press(screen.Command2)
            screen.Close()
            Assert.Equal({number & "|1|11"}, Rows("Select sno, qctype, pcode From qcentry"))
            Assert.Equal({number & "|TXT|1|12.5"}, Rows("Select sno, type, indno, indvalue From qcentrydetail"))
        End Using
        pms.MDIForm1.Close()
    End Sub
    <Fact>
    Public Sub PropertyOfTheRentalMasterIsBilledForTheMonthByRentalBilling()
        OpenCompany()
        pms.Db.Execute("Insert Into propertyblockmaster (sno, PropertyBlockName) Values ('1', 'A Block')")
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (7, 7, 'Rent')")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim master As New frmPropertyMaster With {.MdiParent = pms.MDIForm1}
            master.Show()
            Application.DoEvents()
            Dim properties = DirectCast(master.dgMaster.DataSource, Data.DataTable)
            Dim flat = properties.NewRow()
            flat("sno") = "1" : flat("propertyname") = "Flat A-1" : flat("propertysize") = "100"
            flat("onwercode") = "11" : flat("rentercode") = "0" : flat("BILLTO") = 11 : flat("blockno") = 1
            properties.Rows.Add(flat)
            Press(master.cmdSave)
            master.Close()

            Dim screen As New frmPropertyBillGeneration With {.MdiParent = pms.MDIForm1}
            screen.Show()
            Application.DoEvents()
            Assert.Equal("1", screen.txtSno.Text)
            screen.txtBlock.Text = "A Block" : screen.txtBlockno.Text = "1"
            screen.txtInvdate.Text = Format(Today, "dd/MM/yyyy")
            screen.txtpno1.Text = "7" : screen.txtitem.Text = "Rent"
            screen.txtQty.Text = "PROPERTY SIZE" : screen.txtRate.Text = "2.00"
            Press(screen.btnOk)
            Press(screen.btnshowrecord)
            Assert.Equal(1, screen.DGrid1.RowCount)
            Assert.Equal("Flat A-1|Ram Medicals|200.00", screen.DGrid1(1, 0).Value & "|" & screen.DGrid1(2, 0).Value & "|" & screen.DGrid1(8, 0).Value)
            Press(screen.btnGeneratebill)
            Dim invno = CStr(screen.DGrid1(9, 0).Value)
            Assert.NotEqual("", invno)

            Press(screen.btnsavebill)
            screen.Close()

            Assert.Equal({"1|1"}, Rows("Select sno, blockno From propertybill"))
            Assert.Equal({"1|1|11|200|" & invno}, Rows("Select sno, PropertyNo, BillTo, Gross, InvNo From propertybilldetails"))
            Assert.Equal({invno & "|11|200|Flat A-1"}, Rows("Select invno, pcode, gross, remarks From sale"))
            Assert.Equal({invno & "|7|100|200"}, Rows("Select invno, pno1, quantity, amount From saledetail"))
        End Using
        pms.MDIForm1.Close()
    End Sub
    <Fact>
    Public Sub PrintParametersOfTheOldPrintControlPanelAreSavedUnderTheirRecordName()
        OpenCompany()
        ' The menu's "Old" choice opens the panel in the main window.
        Dim screen As New PmsFrmDistributionPara With {.MdiParent = pms.MDIForm1}
        screen.Show()
        Application.DoEvents()
        Using answers As New ModalAnswers(DialogResult.Yes)
            screen.TextInvoiceType.Text = "SALE"
            screen.TextReCordName.Text = "MYSALE"
            screen.TextPageLength.Text = "66"
            screen.TextHeaderSize.Text = "14"
            screen.TextQtyFormat.Text = "0.00"
            Press(screen.ButtonAccept)
            Assert.Contains(answers.Seen, Function(seen) seen.Contains("Are You Sure"))
            screen.Close()
        End Using
        Assert.Equal({"MYSALE|11|4444|66|14|True"}, Rows("Select recordname, RemarksStyle, invoiceprintno, pagelength, headersize, Customhead From distributionparameter"))
        Assert.Equal({"MYSALE|0.00"}, Rows("Select recordname, QtyFormat From distributionpara"))
        pms.MDIForm1.Close()
    End Sub

    <Fact>
    Public Sub OldTerritoryReportWindowListsTheStaffFromItsMgtlistMenu()
        OpenCompany()
        pms.UseReportDateUniv = True
        pms.cdt1 = Today.AddDays(-30) : pms.cdt2 = Today
        pms.DispStack = -1
        pms.DispRecord = New Object(100, 40) {}
        pms.Db.Execute("Insert Into dsm (dsmno, dsmname) Values (1, 'Dinesh')")
        pms.Db.Execute("Insert Into rsm (rsmno, rsmname, dsmno) Values (1, 'Ramesh', 1)")
        pms.Db.Execute("Insert Into asm (asmno, asmname, rsmno) Values (1, 'Anil', 1)")
        pms.Db.Execute("Insert Into msr (msrno, msrname, asmno) Values (1, 'Sohan', 1)")
        Dim oldMain As New MDIFormOld
        Using answers As New ModalAnswers(DialogResult.OK)
            oldMain.mnuutlrptanamanagement.PerformClick()
            Application.DoEvents()
            Dim window = Application.OpenForms.OfType(Of Form111)().Single()
            Assert.Same(oldMain, window.Owner)
            window.mnumgtlistall.PerformClick()
            Dim grid = window.MSHFlexGrid1
            Dim shown As New List(Of String)
            For r = 0 To grid.Rows - 1
                shown.Add(grid.get_TextMatrix(r, 0) & "|" & grid.get_TextMatrix(r, 1) & "|" & grid.get_TextMatrix(r, 2))
            Next
            Assert.Equal({"Level|Name|Reports To", "ASM|Anil|Ramesh", "DSM|Dinesh|", "MSR|Sohan|Anil", "RSM|Ramesh|Dinesh"}, shown.Take(5))
            window.Close()
        End Using
        pms.MDIForm1.Close()
    End Sub

    <Fact>
    Public Sub ProtocolOfTheProductionWindowIsSavedWithItsProductsInAndOut()
        OpenCompany()
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (7, 7, 'PCM Powder')")
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (8, 8, 'PCM 500 Tab')")
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(CompanyFile.Create("st_pmsM"), "", "")
        Using answers As New ModalAnswers(DialogResult.Yes)
            Dim main As New MDIFormNew
            main.mnuProductionSection.PerformClick()
            Dim window = main.MdiChildren.OfType(Of pmsdisplayMfgNew)().Single()
            window.PRODUCTIONSECTIONToolStripMenuItem1.PerformClick()
            Dim screen = Application.OpenForms.OfType(Of SK_FrmProtocol)().Single()
            Application.DoEvents()
            Assert.Equal("1", screen.Text1.Text)
            screen.Text2.Text = "PCM 500"
            screen.Text4.Text = "100" : screen.Text3.Text = "KG"
            screen.Text6.Text = "PCM Powder" : screen.Text10.Text = "7" : screen.Text7.Text = "50"
            Press(screen.Command4)
            screen.Text8.Text = "PCM 500 Tab" : screen.Text11.Text = "8" : screen.Text9.Text = "1000"
            Press(screen.Command5)
            Assert.Equal("1|1", screen.txtInProduct.Text & "|" & screen.txtoutproduct.Text)

            Press(screen.Command2)
            Assert.Equal("2", screen.Text1.Text)
            screen.Close()
            Assert.Empty(answers.Seen)
            window.Dispose()
        End Using
        Dim con As New ADODB.Connection
        con.Open(Module10.PmsConMfg)
        Dim read = Function(sql As String)
                       Dim rs As New ADODB.Recordset
                       rs.Open(sql, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
                       Dim values As New List(Of String)
                       Do Until rs.EOF
                           values.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) CStr(rs.Fields(i).Value))))
                           rs.MoveNext()
                       Loop
                       rs.Close()
                       Return String.Join(";", values)
                   End Function
        Assert.Equal("1|PCM 500|100|KG|1|1|8", read("Select sno, batchtablename, BatchSizeLt, BatchSizeUnit, fnoofitems, snoofitems, ProductNo From batchtable"))
        Assert.Equal("7|PCM Powder|50", read("Select pno, batchtablename, quantity From batchtabledetail1 Where sno = '1'"))
        Assert.Equal("8|PCM 500 Tab|1000", read("Select pno, batchtablename, quantity From batchtabledetail2 Where sno = '1'"))
        con.Close()
        pms.MDIForm1.Close()
    End Sub
End Class
