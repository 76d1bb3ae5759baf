Imports System.Windows.Forms
Imports ELDETRO

' Management utilities, production masters and service settings (shared/JOBS.md §2 E7, E21, H14, H18, I3 and the
' processing entry's detail boxes): each screen opened as its menu handler opens it, filled, its own Accept/Save pressed,
' and the company file read back.
'   Utility > Other Utility > Management Utilities > MSR Sale Transfer (MSRSaleTransferToolStripMenuItem_Click →
'     New SK_FrmMSRTOMSR, Command3 → Sk_AcceptMSRTOMSRSno)
'   Utility > Other Utility > Management Utilities > MSR Gift Detail (Sk_FrmMSRGift, Command3 → Sk_AcceptMsrGiftno)
'   Utility > Other Utility > Management Utilities > Party Detail (kfrm310308, Command1 → K_EditAdd_310308)
'   Services > Print Control Panel > New, password (mnuservicesdpara_Click → Sk_FrmDistributionPara, cmdAcptPara)
'   Master > Production/Conversion > Conversion Master (JK_FrmRecipeMasterJK, BtnAccept → JK_AcceptRecipeMaster)
'   Master > Account > Rank / Organization / Job Status (FrmRankOrganisationServiceRetired, cmdSave)
'   Utility > Add On Settings > Daily Transaction Patch (frmZalveviaPatch, cmdSave; read at start by ClsZalveviaPatchConversion)
'   Production entry (Sk_frmProcess): F11 on the charge / charge % / department quantity boxes (Sk_ProcessingChargedetail,
'     JK_ProcessingChargedetail, Sk_ProdSnameQtydetail), saved by the entry's Accept (…Accept…detail)
Public Class ServiceMasterTests
    Private Shared Sub OpenCompany()
        CompanyFile.Open(CompanyFile.Create())
        pms.Dbopen(0)
        pms.LoginOperator = "Administrator"
    End Sub

    Private Shared Function Row(sql As String) As String
        Dim rs = pms.Db.OpenRecordset(sql)
        If rs.EOF Then Return "(none)"
        Dim values As New List(Of String)
        For i = 0 To rs.Fields.Count - 1
            values.Add(If(IsDBNull(rs.Fields(i).Value), "", CStr(rs.Fields(i).Value)))
        Next
        Return String.Join("|", values)
    End Function

    Private Shared Sub Press(box As Control, key As Char)
        box.Focus()
        Dim e As New KeyPressEventArgs(key)
        Dim raise = GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        raise.Invoke(box, {e})
    End Sub

    Private Shared Sub Validate(box As Control)
        GetType(Control).GetMethod("OnValidated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, {EventArgs.Empty})
    End Sub

    ' A second window of the transfer (the menu makes a new one each time) saves what was typed into it.
    <Fact>
    Public Sub MsrSaleTransferIsSavedFromTheWindowItWasTypedIn()
        OpenCompany()
        pms.Db.Execute("Insert Into msr (msrno, msrname) Values (3, 'Sunil')")
        pms.Db.Execute("Insert Into msr (msrno, msrname) Values (4, 'Ravi')")
        pms.Db.Execute("Insert Into product (pno1, pno, pname, salerate) Values (7, '7', 'Paracetamol 500', 12.5)")
        Dim frm As New SK_FrmMSRTOMSR
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                Assert.Equal("1|&Accept", frm.Text1.Text & "|" & frm.Command3.Text)
                frm.Text2.Text = "Sunil" : Validate(frm.Text2)
                frm.Text3.Text = "Ravi" : Validate(frm.Text3)
                frm.Text11.Text = "Paracetamol 500" : Validate(frm.Text11)
                frm.Text14.Text = "10" : Validate(frm.Text14)
                Press(frm.Text22, ChrW(13))
                Assert.Equal("2|125.00", frm.MSHFlexGrid1.Rows & "|" & frm.Text18.Text)
                frm.Text21.Text = "Area change"
                frm.Command3.PerformClick()
            End Using

            Assert.Equal("3|4|125|Area change", Row("Select Frommsrno, Tomsrno, SaleAmt, Remarks From MSRTOMSR Where Sno = '1'"))
            Assert.Equal("7|10|125", Row("Select Pno1, SaleQty, SaleAmt From MSRTOMSRDETAIL Where Sno = '1'"))
            frm.Text1.Text = "1"
            Press(frm.Text1, ChrW(13))
            Assert.Equal("Sunil|Ravi|2|&Modify", frm.Text2.Text & "|" & frm.Text3.Text & "|" & frm.MSHFlexGrid1.Rows & "|" & frm.Command3.Text)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' The gift is spread monthly up to the year end and saved with its break-up.
    <Fact>
    Public Sub MsrGiftIsSavedWithItsMonthlyBreakUp()
        OpenCompany()
        pms.Db.Execute("Insert Into msr (msrno, msrname) Values (3, 'Sunil')")
        Dim yearEnd = New Date(Today.Year + If(Today.Month > 3, 1, 0), 3, 31)
        pms.Db.Execute("Insert Into company (name, yearfrom, yearto) Values ('Test', '" & Format(yearEnd.AddYears(-1).AddDays(1), "yyyy-MM-dd") & "', '" & Format(yearEnd, "yyyy-MM-dd") & "')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.Sk_FrmMSRGift
        Dim months = DateDiff(DateInterval.Month, Today, yearEnd) + 1
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                Assert.Equal("1", frm.Text1.Text)
                frm.Text12.Text = "Sunil" : Validate(frm.Text12)
                frm.Text5.Text = CStr(100 * months)
                Press(frm.Text5, ChrW(13))
                Assert.Equal(months + 1, frm.MSHFlexGrid1.Rows)
                frm.Command3.PerformClick()
                Assert.DoesNotContain(answers.Seen, Function(s) s.Contains("???"))
            End Using

            Assert.Equal("3|" & (100 * months), Row("Select msrno, Amount From msrgift Where giftno = 1"))
            Assert.Equal(CStr(months) & "|" & (100 * months), Row("Select Count(*), Sum(Amount) From msrgiftdetail Where giftno = 1"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' The party's extra terms and its product rate are kept and shown again when the party is picked.
    <Fact>
    Public Sub PartyDetailKeepsThePartysTermsAndRates()
        OpenCompany()
        pms.Db.Execute("Insert Into party (pcode, pname) Values (21, 'Ram Medicals')")
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (7, '7', 'Paracetamol 500')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.kfrm310308
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                frm.TxtPartyName.Text = "Ram Medicals" : Validate(frm.TxtPartyName)
                Assert.Equal("21", frm.Text29.Text)
                frm.Text2.Text = "SBI Main Road"
                frm.Text14.Text = "2.5"
                frm.Text15.Text = "Paracetamol 500" : Validate(frm.Text15)
                frm.Text16.Text = "11.5"
                Press(frm.Text16, ChrW(13))
                frm.Command1.PerformClick()
            End Using

            Assert.Equal("SBI Main Road|2.5", Row("Select bankadd1, cashdiscount From partydetail Where pcode = 21"))
            Assert.Equal("7|11.5", Row("Select product, rate From partydetailrate Where pcode = 21"))
            Using New ModalAnswers(DialogResult.Yes)
                frm.TxtPartyName.Text = "Ram Medicals" : Validate(frm.TxtPartyName)
            End Using
            Assert.Equal("SBI Main Road|2.5|Paracetamol 500", frm.Text2.Text & "|" & Val(frm.Text14.Text) & "|" & frm.MSHFlexGrid2.get_TextMatrix(frm.MSHFlexGrid2.Rows - 1, 0).Trim)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' A print layout is stored under its record name and read back into the panel.
    <Fact>
    Public Sub PrintControlPanelStoresTheLayoutUnderItsName()
        OpenCompany()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.Sk_FrmDistributionPara
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                frm.Text1.Text = "MYBILL"
                frm.TxtInvoicehead.Text = "TAX INVOICE"
                frm.Txtinvoiceprintno.Text = "2"
                frm.cmdAcptPara.PerformClick()
            End Using

            Assert.Equal("TAX INVOICE|2", Row("Select invoicehead, invoiceprintno From distributionparameter Where recordname = 'MYBILL'"))
            Assert.Equal("MYBILL", Row("Select recordname From distributionpara Where recordname = 'MYBILL'"))
            Using New ModalAnswers(DialogResult.Yes)
                frm.TxtInvoicehead.Text = ""
                frm.Text1.Text = "MYBILL"
                frm.GetType().GetMethod("Text1_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(frm, {frm.Text1, New KeyEventArgs(Keys.Enter)})
            End Using
            Assert.Equal("TAX INVOICE", frm.TxtInvoicehead.Text)
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' The recipe (made product and the products used) is kept in the company file and opens again by its number.
    <Fact>
    Public Sub ConversionMasterSavesTheRecipeAndOpensIt()
        OpenCompany()
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (7, '7', 'Syrup 100ml')")
        pms.Db.Execute("Insert Into product (pno1, pno, pname) Values (8, '8', 'Sugar')")
        Dim frm = Global.ELDETRO.My.MyProject.Forms.JK_FrmRecipeMasterJK
        Try
            Using answers As New ModalAnswers(DialogResult.Yes)
                frm.Show()
                Assert.Equal("1", frm.TxtSNo.Text)
                frm.TxtOutProd.Text = "Syrup 100ml" : Validate(frm.TxtOutProd)
                frm.TxtOutQty.Text = "100"
                frm.TxtUnit.Text = "LTR" : Validate(frm.TxtUnit)
                frm.txtconversioncharge.Text = "4"
                frm.TxtInProd.Text = "Sugar" : Validate(frm.TxtInProd)
                frm.TxtInQty.Text = "25"
                Press(frm.TxtInQty, ChrW(13))
                frm.BtnAccept.PerformClick()
                Assert.DoesNotContain(answers.Seen, Function(s) s.Contains("???"))
            End Using

            Assert.Equal("Syrup 100ml|7|4", Row("Select batchtablename, ProductNo, convchargeperunit From batchtable Where sno = '1'"))
            Assert.Equal("8|25", Row("Select pno, quantity From batchtabledetail1 Where Sno = '1'"))
            Assert.Equal("7|100|LTR", Row("Select Pno, quantity, Unit From batchtabledetail2 Where Sno = '1'"))
            frm.TxtSNo.Text = "1"
            Using New ModalAnswers(DialogResult.Yes)
                Press(frm.TxtSNo, ChrW(13))
            End Using
            Assert.Equal("Syrup 100ml|Sugar", frm.TxtOutProd.Text & "|" & frm.MSHFlexGrid1.get_TextMatrix(1, 1))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' Ranks are kept apart from organisations; a name typed into the grid is saved even while its row is still being edited.
    <Fact>
    Public Sub RankListIsSavedApartFromOrganisations()
        OpenCompany()
        Dim frm = Global.ELDETRO.My.MyProject.Forms.FrmRankOrganisationServiceRetired
        Try
            Using answers As New ModalAnswers()
                frm.Show()
                ' Typed into the grid's new row and saved without leaving the row.
                frm.dgMaster.CurrentCell = frm.dgMaster.Rows(0).Cells(0)
                frm.dgMaster.BeginEdit(True)
                frm.dgMaster.EditingControl.Text = "Captain"
                frm.dgMaster.NotifyCurrentCellDirty(True)
                frm.cmdSave.PerformClick()
                frm.cmbType.SelectedIndex = 1
                CType(frm.dgMaster.DataSource, DataTable).Rows.Add("Army", "1")
                frm.cmdSave.PerformClick()
                frm.cmbType.SelectedIndex = 0
                Assert.Contains("Captain", CType(frm.dgMaster.DataSource, DataTable).Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
            End Using

            Assert.Equal("Captain", Row("Select Group_Concat(Name) From JobStatusMaster WHERE JobStatusTypeNo = 1 And Name > ''"))
            Assert.Equal("Army", Row("Select Group_Concat(Name) From JobStatusMaster WHERE JobStatusTypeNo = 2 And Name > ''"))
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
        End Try
    End Sub

    ' The patch settings are stored and read by the start-up patch run.
    <Fact>
    Public Sub DailyTransactionPatchSettingIsStoredAndReadAtStart()
        OpenCompany()
        Dim file = Application.StartupPath & "\OPERATION\DailyTransPatch\Settings\spSetting.txt"
        Dim frm = Global.ELDETRO.My.MyProject.Forms.frmZalveviaPatch
        Try
            Using answers As New ModalAnswers()
                frm.Show()
                frm.txtPath.Text = "/tmp/patch-out"
                frm.chkDate.Checked = True
                frm.txtAutoInterval.Text = "30"
                frm.cmdSave.PerformClick()
                frm.Close()
            End Using

            Dim s = New clsPmsFormInformations().pmsReadZalveviaPatchSettings()
            Assert.Equal("/tmp/patch-out|Y|30", s("PATH") & "|" & s("DATE") & "|" & s("AUTOINTERVAL"))
            Using answers As New ModalAnswers()
                Call New clsPmsFormInformations().ClsZalveviaPatchConversion(1)
                Assert.Single(answers.Seen)
            End Using
        Finally
            Using New ModalAnswers()
                frm.Close()
            End Using
            If IO.File.Exists(file.Replace("\", "/")) Then IO.File.Delete(file.Replace("\", "/"))
        End Try
    End Sub

    ' The processing entry's detail boxes: F11 shows the box (modal), a line typed and the box closed gives the total;
    ' the entry's Accept saves the box's lines in the production file.
    <Fact>
    Public Sub ProcessingDetailBoxesTotalTheirLinesAndAreSavedWithTheEntry()
        OpenCompany()
        Dim mfg = CompanyFile.Create("st_pmsM")
        Module10.PmsConMfg = pms.JK_BuildAccdbConnectionString(mfg, "", "")
        Dim con As New ADODB.Connection
        con.Open(Module10.PmsConMfg)
        con.Execute("Insert Into prodcharge (Sno, Sname) Values ('5', 'Packing')")
        con.Execute("Insert Into batchtabledetail3 (Batchtablename, Pno, costpercentage, Quantity) Values ('SYRUP', '5', '3', 40)")
        con.Execute("Insert Into prodsection (ProdSname, ProdSno) Values ('Filling', 6)")
        con.Execute("Insert Into batchtabledetail4 (Batchtablename, Prodsno) Values ('SYRUP', 6)")

        ' The box is modal: a timer types the line once it shows, then closes it.
        Dim typeLine = Sub(box As Form, name As String, amount As String)
                           Dim t As New Timer With {.Interval = 50}
                           AddHandler t.Tick, Sub()
                                                  If Not box.Visible Then Exit Sub
                                                  t.Stop()
                                                  Dim p = CType(box.GetType().GetProperty("txtproduct", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.IgnoreCase).GetValue(box), TextBox)
                                                  Dim amt = CType(box.GetType().GetProperty("Text4").GetValue(box), TextBox)
                                                  p.Text = name
                                                  Press(p, ChrW(13))
                                                  amt.Text = amount
                                                  Press(amt, ChrW(13))
                                                  box.Close()
                                              End Sub
                           t.Start()
                       End Sub
        typeLine(Sk_FrmProcessCharge, "Packing", "250")
        Assert.Equal("250.00", CStr(Sk_ProcessingChargedetail(9, "SYRUP")))
        Sk_AcceptProcessingChargedetail(9, Sk_FrmProcessCharge.dg)
        typeLine(JK_FrmProcessCharge, "Packing", "3")
        Assert.Equal("3.00", CStr(JK_ProcessingChargedetail(9, "SYRUP")))
        JK_AcceptProcessingChargedetail(9, JK_FrmProcessCharge.dg)
        typeLine(Sk_FrmProdSnameqty, "Filling", "40")
        Assert.Equal("40.00", CStr(Sk_ProdSnameQtydetail(9, "SYRUP")))
        Sk_AcceptProdSnameQtydetail(9, Sk_FrmProdSnameqty.dg)

        Dim read = Function(sql As String)
                       Dim rs As New ADODB.Recordset
                       rs.Open(sql, con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
                       Dim values As New List(Of String)
                       Do Until rs.EOF
                           values.Add(CStr(rs.Fields(0).Value) & "|" & CStr(rs.Fields(1).Value))
                           rs.MoveNext()
                       Loop
                       rs.Close()
                       Return String.Join(";", values)
                   End Function
        Assert.Equal("5|250;5|3", read("Select Chargeno, Coalesce(Amount, Percent) From ProcessingChargedetail Where Processingname = '9' Order By Amount Desc"))
        Assert.Equal("6|40", read("Select ProdSno, Quantity From ProcessingSdetail Where Processingname = '9'"))
        con.Close()
    End Sub
End Class
