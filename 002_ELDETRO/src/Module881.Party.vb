Option Strict Off
Option Explicit On
''' <summary>
''' Account master (Form16): load, clear, check, read, save and delete of an account with its
''' detail tables (partydetail, openingbalance, partydetailrate, partydetailtax,
''' partydetailcompanyforprod, partydetailextraadj, operatorwisecreditlimit).
''' Menu16 gives the mode: 701 entry, 702 modify, 703 delete.
''' </summary>
Partial Module Module881

    Public Enum YesNo
        No = 0
        Yes = 1
    End Enum

    ''' <summary>
    ''' Runs sql with the values bound in order to its ? marks.
    ''' </summary>
    Private Function PartyExecute(ByVal sql As String, ByVal ParamArray values() As Object) As Integer
        Using cn As New OleDb.OleDbConnection(ADOStrcnn)
            cn.Open()
            Using cmd As New OleDb.OleDbCommand(sql, cn)
                For Each v As Object In values
                    cmd.Parameters.AddWithValue("?", If(v, DBNull.Value))
                Next
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Fills a table from sql with the values bound in order to its ? marks.
    ''' </summary>
    Private Function PartyTable(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Dim dt As New DataTable
        Using cn As New OleDb.OleDbConnection(ADOStrcnn)
            cn.Open()
            Using da As New OleDb.OleDbDataAdapter(sql, cn)
                For Each v As Object In values
                    da.SelectCommand.Parameters.AddWithValue("?", If(v, DBNull.Value))
                Next
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function

    ''' <summary>
    ''' Inserts one row, or updates the rows matching keyColumn = keyValue when update is set.
    ''' Columns the table does not hold are left out.
    ''' </summary>
    Private Sub PartyWrite(ByVal table As String, ByVal update As Boolean, ByVal keyColumn As String, ByVal keyValue As Object, ByVal fields As Dictionary(Of String, Object))
        Dim have As DataTable = PartyTable("select * from " & table & " where 1=0")
        Dim names As New List(Of String), vals As New List(Of Object)
        For Each kv As KeyValuePair(Of String, Object) In fields
            If have.Columns.Contains(kv.Key) Then names.Add(kv.Key) : vals.Add(kv.Value)
        Next
        If update Then
            vals.Add(keyValue)
            PartyExecute("update " & table & " set " & String.Join(",", names.Select(Function(n) n & "=?")) & " where " & keyColumn & "=?", vals.ToArray)
        Else
            PartyExecute("insert into " & table & " (" & String.Join(",", names) & ") values (" & String.Join(",", names.Select(Function(n) "?")) & ")", vals.ToArray)
        End If
    End Sub

    Private Function MaskDate(ByVal box As Object) As Object
        If DateFormatDll.Module1.IsMaskDateBlank(box) Then Return DBNull.Value
        Try
            Return CDate(box.Text)
        Catch ex As Exception
            Return DBNull.Value
        End Try
    End Function

    ''' <summary>
    ''' A stored date as dd/MM/yyyy; text columns come back as they were saved.
    ''' </summary>
    Private Function ShowDate(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        If TypeOf v Is Date Then Return Format(CDate(v), "dd/MM/yyyy")
        Dim d As Date
        If v.ToString.Contains("-") AndAlso Date.TryParse(v.ToString, Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, d) Then Return Format(d, "dd/MM/yyyy")
        Return v.ToString
    End Function

    Private Function Cell(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return v.ToString
    End Function

    ''' <summary>
    ''' Shows the account master in the mode Menu16 names. Entry proposes the next account number.
    ''' </summary>
    Public Sub PartyLoad(ByRef Mform As Object)
        On Error Resume Next
        Mform.Show()
        Mform.BringToFront()
        Application.DoEvents()
        If Menu16 = 702 Then
            Mform.Text = "Account Master Modify"
            Mform.Command1.Text = "&Modify"
            Mform.Text1.Focus()
        ElseIf Menu16 = 703 Then
            Mform.Text = "Account Master Delete"
            Mform.Command1.Text = "&Modify"
            Mform.Text1.Focus()
        Else
            Mform.Text = "Account Master Entry"
            Mform.Command1.Text = "&Accept"
            Mform.Text1.Text = SK_G_Mod_Globalfunction.SKP_NewIntTempNo("Pcode", "Party")
            Mform.Text2.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Empties every account field and grid except the number in Text1; status starts as
    ''' Continue and the creation date as today.
    ''' </summary>
    Public Sub PartyClear(ByRef Mform As Object)
        On Error Resume Next
        For Each nm As String In {"Text2", "Text34", "Combo2", "TxtgroupNo", "Text18", "Text17", "Text30", "Text3", "Text4", "Text37", "Text5",
                                  "Text6", "txtstateno", "Text7", "Text29", "Text8", "Text9", "Text10", "Text12", "Text11", "TxtBillingOn", "TxtHeadQtr",
                                  "txtheadqtrNo", "TxtMsrInfo", "txtmsrno", "TxtPartyType", "txtGstintype", "Text14", "Text13", "txtSez", "txtSezNo",
                                  "txtModoftransport", "txtplacedelivery", "txtplaceofsupply", "Text23", "MaskEdBox1", "Text36", "MaskEdBox2", "Text38",
                                  "MaskedBBExp", "Text31", "Text26", "TextBox1", "Txtaadharno", "Txtpancadno", "MaskedDateofBirth", "MaskedImportantDate",
                                  "Text27", "Text35", "Text28", "Text33", "txtmonthlygross", "Text19", "TxtAcNo", "TxtBranchName", "TxtBranchCode",
                                  "TxtIfscode", "TxtBankAddress1", "TxtBankAddress2", "TxtBankCity", "TxtBankPinCode", "TxtDestination", "TxtCashDis",
                                  "TxtBillSeries", "TxtBillSeriesNo", "TxtDepreciation", "Text32", "TxtConsigAdd1", "TxtConsigAdd2", "TxtConsigCity",
                                  "TxtConsigPinCode", "TxtPartyRange", "TxtSaleType", "TxtSaleTypeNo", "TxtDivision", "TxtTinNo", "TxtCommissionRate",
                                  "TxtEcc", "txtShowDealingWithParty", "TxtType", "Text15", "Text16", "Text21", "Text20", "Text24", "Text22",
                                  "TxtSalesPerson", "Txtsaleperno", "Text44", "Text53", "TxtRemoveFileName"}
            Mform.Controls.Find(nm, True)(0).Text = ""
        Next
        Mform.TxtStatus.Text = "Continue"
        Mform.Text25.Text = Format(Now, "dd/MM/yyyy")
        For Each nm As String In {"checkSupplier", "ChkUinNo", "chkUseForOtherAdj", "ChKReferenceNo", "Chkinvno", "ChkCases", "cbShowWhileDealingWithParty", "Check1"}
            Mform.Controls.Find(nm, True)(0).Checked = False
        Next
        Mform.rbNo.Checked = True
        For Each nm As String In {"DgParty", "DgPartyWiseProductRate", "DgProductWiseTaxPlan", "DgCompanyForProduct", "DgExtraAdjDetail", "DgoperatorWiseCreditLimit"}
            Mform.Controls.Find(nm, True)(0).Rows.Clear()
        Next
        Mform.LblNoofitem.Text = 0
        Mform.Picture1.BackgroundImage = Nothing
        Mform.Image3.Image = Nothing
    End Sub

    ''' <summary>
    ''' PartyClear plus the account number, ready for a fresh entry.
    ''' </summary>
    Public Sub rKPartyClear(ByRef Mform As Object)
        On Error Resume Next
        Mform.Text1.Text = ""
        PartyClear(Mform)
    End Sub

    ''' <summary>
    ''' Returns 2 when the account cannot be saved (Mode 0) or deleted (Mode 1), after telling the
    ''' user why; otherwise 0.
    ''' </summary>
    Public Function PartyCheck(ByRef Mform As Object, Optional ByVal Mode As Integer = 0) As Integer
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        Dim found As Boolean = PartyTable("select pcode from party where pcode=?", pcode).Rows.Count > 0
        PartyCheck = 2
        If pcode <= 0 Then
            MsgBox("Please Enter Account No. !!!", MsgBoxStyle.Information)
            Mform.Text1.Focus()
            Exit Function
        End If
        If Mode = 1 Then
            If Not found Then
                MsgBox("Account No. Not Found", MsgBoxStyle.Information)
                Mform.Text1.Focus()
                Exit Function
            End If
            PartyCheck = 0
            Exit Function
        End If
        If Mform.Command1.Text = "&Accept" And found Then
            MsgBox("Duplicate Account No. Not Allowed", MsgBoxStyle.Information)
            Mform.Text1.Focus()
            Exit Function
        ElseIf Mform.Command1.Text = "&Modify" And Not found Then
            MsgBox("Account No. Not Found", MsgBoxStyle.Information)
            Mform.Text1.Focus()
            Exit Function
        End If
        If Mform.Text2.Text.Trim = "" Then
            MsgBox("Please Enter Account Name !!!", MsgBoxStyle.Information)
            Mform.Text2.Focus()
            Exit Function
        End If
        If PartyTable("select pcode from party where pname=? and pcode<>?", Mform.Text2.Text.Trim, pcode).Rows.Count > 0 Then
            MsgBox("Duplicate Account Name Not Allowed", MsgBoxStyle.Information)
            Mform.Text2.Focus()
            Exit Function
        End If
        If Val(Mform.TxtgroupNo.Text) <= 0 Then
            MsgBox("Please Select The A/C Group", MsgBoxStyle.Information)
            Mform.Combo2.Focus()
            Exit Function
        End If
        PartyCheck = 0
    End Function

    ''' <summary>
    ''' Number of opening-balance entries held for the account; the caller refuses the edit when
    ''' any exist.
    ''' </summary>
    Public Function FindAccountPNo(ByVal pcode As Integer) As Integer
        On Error Resume Next
        FindAccountPNo = 0
        FindAccountPNo = PartyTable("select pcode from openingbalance where pcode=?", pcode).Rows.Count
    End Function

    ''' <summary>
    ''' Fills the account fields from party for the number in Text1; the caption follows whether
    ''' the account exists.
    ''' </summary>
    Public Function RK_PartyRead(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select party.*, groupaccount.groupname as grpname from party left join groupaccount on party.accounttype = groupaccount.groupaccno where party.pcode=?", Val(Mform.Text1.Text))
        If dt.Rows.Count = 0 Then
            If Menu16 = 701 Then Mform.Command1.Text = "&Accept"
            Exit Function
        End If
        Dim r As DataRow = dt.Rows(0)
        Mform.Command1.Text = "&Modify"
        Mform.Text2.Text = Cell(r("pname"))
        Mform.Text34.Text = Cell(r("printname"))
        Mform.TxtgroupNo.Text = Cell(r("accounttype"))
        Mform.Combo2.Text = Cell(r("grpname"))
        Mform.checkSupplier.Checked = (Val(Cell(r("Supplier"))) <> 0 Or Cell(r("Supplier")).ToUpper = "TRUE")
        Mform.Text25.Text = ShowDate(r("cdate"))
        Mform.Text18.Text = ShowDate(r("odate"))
        Mform.TxtStatus.Text = Cell(r("status"))
        Mform.Text17.Text = Format(Val(Cell(r("dropening"))), "#########0.00")
        Mform.Text30.Text = Format(Val(Cell(r("cropening"))), "#########0.00")
        Mform.Text3.Text = Cell(r("address1"))
        Mform.Text4.Text = Cell(r("address2"))
        Mform.Text37.Text = Cell(r("address3"))
        Mform.Text5.Text = Cell(r("city"))
        Mform.Text6.Text = Cell(r("state"))
        Mform.txtstateno.Text = Cell(r("STATECODE"))
        Mform.Text7.Text = Cell(r("pincode"))
        Mform.Text29.Text = Cell(r("prefby"))
        Mform.Text8.Text = Cell(r("phone1"))
        Mform.Text9.Text = Cell(r("Phone2"))
        Mform.Text10.Text = Cell(r("Phone3"))
        Mform.Text12.Text = Cell(r("email"))
        Mform.Text11.Text = Cell(r("faxno"))
        Mform.TxtBillingOn.Text = Cell(r("billingon"))
        Mform.txtheadqtrNo.Text = Cell(r("partydistrict"))
        Mform.txtmsrno.Text = Cell(r("msrno"))
        Mform.TxtHeadQtr.Text = Cell(PartyTable("select districtname from district where districtno=?", Val(Cell(r("partydistrict")))).Rows(0)(0))
        Mform.TxtMsrInfo.Text = Cell(PartyTable("select pname from party where pcode=?", Val(Cell(r("msrno")))).Rows(0)(0))
        Mform.txtGstintype.Text = Cell(r("GSTINTYPE"))
        Mform.Text14.Text = Cell(r("bstno"))
        Mform.Text13.Text = Cell(r("cstno"))
        Mform.txtSezNo.Text = Cell(r("SEZTYPE"))
        Mform.txtplacedelivery.Text = Cell(r("PLACEOFDELIVERY"))
        Mform.txtplaceofsupply.Text = Cell(r("PLACEOFSUPPLY"))
        Mform.Text23.Text = Cell(r("dlno"))
        Mform.MaskEdBox1.Text = ShowDate(r("Validupto1"))
        Mform.Text36.Text = Cell(r("dlno2"))
        Mform.MaskEdBox2.Text = ShowDate(r("Validupto2"))
        Mform.Text38.Text = Cell(r("FoodLicenceNo"))
        Mform.MaskedBBExp.Text = ShowDate(r("FoodLicenseExpDate"))
        Mform.Text31.Text = Cell(r("contactperson"))
        Mform.Text26.Text = Cell(r("transport"))
        Mform.Txtaadharno.Text = Cell(r("Aadhaarno"))
        Mform.Txtpancadno.Text = Cell(r("pancardno"))
        Mform.Text27.Text = Cell(r("creditlimit"))
        Mform.Text28.Text = Cell(r("creditdays"))
        Mform.Text35.Text = Cell(r("LockingDays"))
        Mform.Text33.Text = Cell(r("billsforlock"))
        Mform.txtmonthlygross.Text = Cell(r("monthlygross"))
        Mform.Text32.Text = Cell(r("interestrate"))
        Mform.Text19.Text = Cell(r("bname"))
        Mform.txtShowDealingWithParty.Text = Cell(r("remarks"))
        Mform.cbShowWhileDealingWithParty.Checked = Cell(r("remarks")).Trim <> ""
        Select Case Cell(r("defaultcashcredit")).ToUpper
            Case "CASH" : Mform.rbCash.Checked = True
            Case "CREDIT" : Mform.rbCredit.Checked = True
            Case Else : Mform.rbNo.Checked = True
        End Select
    End Function

    ''' <summary>
    ''' Saves the account fields to party: a new row in Accept mode, else an update. The running
    ''' debit and credit totals are not touched.
    ''' </summary>
    Public Function RK_PartyAdd(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        Dim isNew As Boolean = PartyTable("select pcode from party where pcode=?", pcode).Rows.Count = 0
        Dim f As New Dictionary(Of String, Object)
        f("pcode") = pcode
        f("pname") = Mform.Text2.Text.Trim
        f("printname") = Mform.Text34.Text.Trim
        f("accounttype") = Val(Mform.TxtgroupNo.Text)
        f("Supplier") = CBool(Mform.checkSupplier.Checked)
        f("cdate") = Mform.Text25.Text
        f("odate") = MaskDate(Mform.Text18)
        f("status") = Mform.TxtStatus.Text.Trim
        f("dropening") = Val(Mform.Text17.Text)
        f("cropening") = Val(Mform.Text30.Text)
        f("address1") = Mform.Text3.Text
        f("address2") = Mform.Text4.Text
        f("address3") = Mform.Text37.Text
        f("city") = Mform.Text5.Text
        f("state") = Mform.Text6.Text
        f("STATECODE") = Mform.txtstateno.Text
        f("pincode") = Mform.Text7.Text
        f("prefby") = Mform.Text29.Text
        f("phone1") = Mform.Text8.Text
        f("Phone2") = Mform.Text9.Text
        f("Phone3") = Mform.Text10.Text
        f("email") = Mform.Text12.Text
        f("faxno") = Mform.Text11.Text
        f("billingon") = Mform.TxtBillingOn.Text.Trim
        f("partydistrict") = Val(Mform.txtheadqtrNo.Text)
        f("msrno") = Val(Mform.txtmsrno.Text)
        f("GSTINTYPE") = Val(Mform.txtGstintype.Text)
        f("bstno") = Mform.Text14.Text.Trim
        f("cstno") = Mform.Text13.Text
        f("SEZTYPE") = Mform.txtSezNo.Text
        f("PLACEOFDELIVERY") = Mform.txtplacedelivery.Text
        f("PLACEOFSUPPLY") = Mform.txtplaceofsupply.Text
        f("dlno") = Mform.Text23.Text
        f("Validupto1") = Mform.MaskEdBox1.Text
        f("dlno2") = Mform.Text36.Text
        f("Validupto2") = Mform.MaskEdBox2.Text
        f("FoodLicenceNo") = Mform.Text38.Text
        f("FoodLicenseExpDate") = MaskDate(Mform.MaskedBBExp)
        f("contactperson") = Mform.Text31.Text
        f("transport") = Mform.Text26.Text
        f("Aadhaarno") = Mform.Txtaadharno.Text
        f("pancardno") = Mform.Txtpancadno.Text
        f("creditlimit") = Val(Mform.Text27.Text)
        f("creditdays") = Val(Mform.Text28.Text)
        f("LockingDays") = Val(Mform.Text35.Text)
        f("billsforlock") = Mform.Text33.Text
        f("monthlygross") = Val(Mform.txtmonthlygross.Text)
        f("interestrate") = Val(Mform.Text32.Text)
        f("bname") = Mform.Text19.Text
        f("remarks") = IIf(Mform.cbShowWhileDealingWithParty.Checked, Mform.txtShowDealingWithParty.Text, "")
        f("defaultcashcredit") = IIf(Mform.rbCash.Checked, "CASH", IIf(Mform.rbCredit.Checked, "CREDIT", "NO"))
        f("prodRateYesNo") = CInt(IIf(Mform.DgPartyWiseProductRate.Rows.Count > 0, YesNo.Yes, YesNo.No))
        f("groupProdTaxYesNo") = CInt(IIf(Mform.DgProductWiseTaxPlan.Rows.Count > 0, YesNo.Yes, YesNo.No))
        f("compNameYesNo") = CInt(IIf(Mform.DgCompanyForProduct.Rows.Count > 0, YesNo.Yes, YesNo.No))
        f("extraAdjYesNo") = CInt(IIf(Mform.DgExtraAdjDetail.Rows.Count > 0, YesNo.Yes, YesNo.No))
        f("oprCreditLimitYesNo") = CInt(IIf(Mform.DgoperatorWiseCreditLimit.Rows.Count > 0, YesNo.Yes, YesNo.No))
        f("mdate") = Now
        If isNew Then
            f("debit") = 0
            f("credit") = 0
        End If
        PartyWrite("party", Not isNew, "pcode", pcode, f)
    End Function

    ''' <summary>
    ''' Replaces the opening-balance bills of the account with the rows of DgParty (type, no,
    ''' date, Dr, Cr, due date, narration, salesperson, series, salesperson no).
    ''' </summary>
    Public Function RK_OpeningBalanceAdd(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        PartyExecute("delete from openingbalance where pcode=?", pcode)
        For Each row As DataGridViewRow In Mform.DgParty.Rows
            If Cell(row.Cells(1).Value).Trim = "" And Val(Cell(row.Cells(3).Value)) = 0 And Val(Cell(row.Cells(4).Value)) = 0 Then Continue For
            Dim f As New Dictionary(Of String, Object)
            f("pcode") = pcode
            f("Type") = Cell(row.Cells(0).Value)
            f("no1") = Cell(row.Cells(1).Value)
            f("date") = IIf(IsDate(Cell(row.Cells(2).Value)), Cell(row.Cells(2).Value), DBNull.Value)
            f("dramount") = Val(Cell(row.Cells(3).Value))
            f("cramount") = Val(Cell(row.Cells(4).Value))
            f("duedate") = IIf(IsDate(Cell(row.Cells(5).Value)), Cell(row.Cells(5).Value), DBNull.Value)
            f("narration") = Cell(row.Cells(6).Value)
            f("SeriesName") = Cell(row.Cells(8).Value)
            f("salespersonno") = Val(Cell(row.Cells(9).Value))
            f("Paid") = 0
            If IsDate(f("date")) Then f("date") = CDate(f("date"))
            If IsDate(f("duedate")) Then f("duedate") = CDate(f("duedate"))
            PartyWrite("openingbalance", False, "", Nothing, f)
        Next
    End Function

    ''' <summary>
    ''' Fills the bank, consignee and other detail boxes from partydetail.
    ''' </summary>
    Public Function RK_PartyDetailRead(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select * from partydetail where pcode=?", Val(Mform.Text1.Text))
        If dt.Rows.Count = 0 Then Exit Function
        Dim r As DataRow = dt.Rows(0)
        Mform.TxtBankAddress1.Text = Cell(r("bankadd1"))
        Mform.TxtBankAddress2.Text = Cell(r("bankadd2"))
        Mform.TxtBankCity.Text = Cell(r("bankcity"))
        Mform.TxtBankPinCode.Text = Cell(r("bankpincode"))
        Mform.TxtConsigAdd1.Text = Cell(r("cadd1"))
        Mform.TxtConsigAdd2.Text = Cell(r("cadd2"))
        Mform.TxtConsigCity.Text = Cell(r("ccity"))
        Mform.TxtConsigPinCode.Text = Cell(r("cpincode"))
        Mform.TxtCommissionRate.Text = Cell(r("Commissionerate"))
        Mform.TxtDestination.Text = Cell(r("destination"))
        Mform.TxtDivision.Text = Cell(r("division"))
        Mform.TxtEcc.Text = Cell(r("ecc"))
        Mform.TxtPartyRange.Text = Cell(r("partyrange"))
        Mform.TxtSaleType.Text = Cell(r("saletype"))
        Mform.TxtBillSeries.Text = Cell(r("billseries"))
        Mform.TxtCashDis.Text = Cell(r("cashdiscount"))
        Mform.MaskedDateofBirth.Text = ShowDate(r("dob"))
        Mform.MaskedImportantDate.Text = ShowDate(r("impdate"))
        Mform.TxtTinNo.Text = Cell(r("tinno1"))
        Mform.ChkCases.Checked = Val(Cell(r("p_cases"))) <> 0
        Mform.Chkinvno.Checked = Val(Cell(r("p_invno"))) <> 0
        Mform.ChKReferenceNo.Checked = Val(Cell(r("p_mark"))) <> 0
    End Function

    ''' <summary>
    ''' Replaces the partydetail row of the account with the detail boxes.
    ''' </summary>
    Public Function RK_PartyDetailAdd(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        Dim f As New Dictionary(Of String, Object)
        PartyExecute("delete from partydetail where pcode=?", pcode)
        f("pcode") = pcode
        f("bankadd1") = Mform.TxtBankAddress1.Text
        f("bankadd2") = Mform.TxtBankAddress2.Text
        f("bankcity") = Mform.TxtBankCity.Text
        f("bankpincode") = Mform.TxtBankPinCode.Text
        f("cadd1") = Mform.TxtConsigAdd1.Text
        f("cadd2") = Mform.TxtConsigAdd2.Text
        f("ccity") = Mform.TxtConsigCity.Text
        f("cpincode") = Mform.TxtConsigPinCode.Text
        f("Commissionerate") = Val(Mform.TxtCommissionRate.Text)
        f("destination") = Mform.TxtDestination.Text
        f("division") = Mform.TxtDivision.Text
        f("ecc") = Mform.TxtEcc.Text
        f("partyrange") = Mform.TxtPartyRange.Text
        f("saletype") = Mform.TxtSaleType.Text
        f("billseries") = Mform.TxtBillSeries.Text
        f("cashdiscount") = Val(Mform.TxtCashDis.Text)
        f("dob") = Mform.MaskedDateofBirth.Text
        f("impdate") = MaskDate(Mform.MaskedImportantDate)
        f("tinno1") = Mform.TxtTinNo.Text
        f("p_cases") = IIf(Mform.ChkCases.Checked, "1", "0")
        f("p_invno") = IIf(Mform.Chkinvno.Checked, "1", "0")
        f("p_mark") = IIf(Mform.ChKReferenceNo.Checked, "1", "0")
        PartyWrite("partydetail", False, "", Nothing, f)
    End Function

    ''' <summary>
    ''' Grid rows whose first cell is filled (emptied rows were taken out for editing).
    ''' </summary>
    Private Iterator Function FilledRows(ByVal grid As DataGridView, ByVal keyCol As Integer) As IEnumerable(Of DataGridViewRow)
        For Each row As DataGridViewRow In grid.Rows
            If Not row.IsNewRow AndAlso Cell(row.Cells(keyCol).Value).Trim <> "" Then Yield row
        Next
    End Function

    ''' <summary>Product, product no, rate → partydetailrate.</summary>
    Public Function RK_PartywiseProductRate(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        PartyExecute("delete from partydetailrate where pcode=?", pcode)
        For Each row As DataGridViewRow In FilledRows(Mform.DgPartyWiseProductRate, 0)
            PartyExecute("insert into partydetailrate (pcode,product,rate) values (?,?,?)", pcode, Val(Cell(row.Cells(1).Value)), Val(Cell(row.Cells(2).Value)))
        Next
    End Function

    Public Function RK_ReadPartywiseProductRate(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select product.pname, partydetailrate.product, partydetailrate.rate from partydetailrate left join product on partydetailrate.product = product.pno1 where partydetailrate.pcode=?", Val(Mform.Text1.Text))
        For Each r As DataRow In dt.Rows
            Mform.DgPartyWiseProductRate.Rows.Add(Cell(r("pname")), Val(Cell(r("product"))), Format(Val(Cell(r("rate"))), "#######0.00"))
        Next
    End Function

    ''' <summary>Group, group no, product, product no, tax plan, tax no → partydetailtax.</summary>
    Public Function RK_ProductwiseGroupWiseTaxPlan(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        PartyExecute("delete from partydetailtax where pcode=?", pcode)
        For Each row As DataGridViewRow In Mform.DgProductWiseTaxPlan.Rows
            If Cell(row.Cells(0).Value).Trim = "" And Cell(row.Cells(2).Value).Trim = "" Then Continue For
            PartyExecute("insert into partydetailtax (pcode,groupname,product,tax) values (?,?,?,?)", pcode, Cell(row.Cells(0).Value).Trim, Val(Cell(row.Cells(3).Value)), Val(Cell(row.Cells(5).Value)))
        Next
    End Function

    Public Function RK_ReadProductwiseGroupWiseTaxPlan(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select partydetailtax.groupname, [group].gno, product.pname, partydetailtax.product, partydetailtax.tax from (partydetailtax left join [group] on partydetailtax.groupname = [group].groupname) left join product on partydetailtax.product = product.pno1 where partydetailtax.pcode=?", Val(Mform.Text1.Text))
        For Each r As DataRow In dt.Rows
            Dim tax As DataTable = PartyTable("select taxname from taxplan where applicablefor=?", Val(Cell(r("tax"))))
            Mform.DgProductWiseTaxPlan.Rows.Add(Cell(r("groupname")), Val(Cell(r("gno"))), Cell(r("pname")), Val(Cell(r("product"))), If(tax.Rows.Count > 0, Cell(tax.Rows(0)(0)), ""), Val(Cell(r("tax"))))
        Next
    End Function

    ''' <summary>Company name, company code → partydetailcompanyforprod.</summary>
    Public Function RK_CompanyForProduct(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        PartyExecute("delete from partydetailcompanyforprod where pcode=?", pcode)
        For Each row As DataGridViewRow In FilledRows(Mform.DgCompanyForProduct, 1)
            PartyExecute("insert into partydetailcompanyforprod (pcode,PcompanyNo) values (?,?)", pcode, Cell(row.Cells(1).Value).Trim)
        Next
    End Function

    Public Function RK_ReadCompanyForProduct(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select party.pname, partydetailcompanyforprod.PcompanyNo from partydetailcompanyforprod left join party on val(partydetailcompanyforprod.PcompanyNo) = party.pcode where partydetailcompanyforprod.pcode=?", Val(Mform.Text1.Text))
        For Each r As DataRow In dt.Rows
            Mform.DgCompanyForProduct.Rows.Add(Cell(r("pname")), Cell(r("PcompanyNo")))
        Next
    End Function

    ''' <summary>Account, account no, disc %, amount → partydetailextraadj.</summary>
    Public Function RK_ExtraAdjDetail(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        PartyExecute("delete from partydetailextraadj where pcode=?", pcode)
        For Each row As DataGridViewRow In FilledRows(Mform.DgExtraAdjDetail, 0)
            PartyExecute("insert into partydetailextraadj (pcode,Account,Perc,Amount) values (?,?,?,?)", pcode, Val(Cell(row.Cells(1).Value)), Cell(row.Cells(2).Value).Trim, Val(Cell(row.Cells(3).Value)))
        Next
    End Function

    Public Function RK_ReadExtraAdjDetail(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select party.pname, partydetailextraadj.Account, partydetailextraadj.Perc, partydetailextraadj.Amount from partydetailextraadj left join party on partydetailextraadj.Account = party.pcode where partydetailextraadj.pcode=?", Val(Mform.Text1.Text))
        For Each r As DataRow In dt.Rows
            Mform.DgExtraAdjDetail.Rows.Add(Cell(r("pname")), Val(Cell(r("Account"))), Cell(r("Perc")), Format(Val(Cell(r("Amount"))), "########0.00"))
        Next
    End Function

    ''' <summary>Operator, operator no, credit limit → operatorwisecreditlimit.</summary>
    Public Function RK_OperatorWiseCreditLimit(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        PartyExecute("delete from operatorwisecreditlimit where pcode=?", pcode)
        For Each row As DataGridViewRow In FilledRows(Mform.DgoperatorWiseCreditLimit, 0)
            PartyExecute("insert into operatorwisecreditlimit (pcode,OperatorNo,CreditLimit) values (?,?,?)", pcode, Val(Cell(row.Cells(1).Value)), Val(Cell(row.Cells(2).Value)))
        Next
    End Function

    Public Function RK_ReadOperatorWiseCreditLimit(ByRef Mform As Object) As Object
        On Error Resume Next
        Dim dt As DataTable = PartyTable("select operator.username, operatorwisecreditlimit.OperatorNo, operatorwisecreditlimit.CreditLimit from operatorwisecreditlimit left join operator on operatorwisecreditlimit.OperatorNo = operator.sno where operatorwisecreditlimit.pcode=?", Val(Mform.Text1.Text))
        For Each r As DataRow In dt.Rows
            Mform.DgoperatorWiseCreditLimit.Rows.Add(Cell(r("username")), Val(Cell(r("OperatorNo"))), Format(Val(Cell(r("CreditLimit"))), "########0.00"))
        Next
    End Function

    ''' <summary>
    ''' Deletes the account in Text1 with all its detail rows.
    ''' </summary>
    Public Sub aWdeletepartyrecord(ByRef Mform As Object)
        On Error Resume Next
        Dim pcode As Double = Val(Mform.Text1.Text)
        For Each tbl As String In {"openingbalance", "partydetail", "partydetailrate", "partydetailtax", "partydetailcompanyforprod", "partydetailextraadj", "operatorwisecreditlimit", "party"}
            PartyExecute("delete from " & tbl & " where pcode=?", pcode)
        Next
    End Sub

    ''' <summary>
    ''' True when the tax account details database can be opened (its Sale_TaxAc table answers).
    ''' </summary>
    Public Function rkChecktaxactable() As Boolean
        Try
            Using cn As New OleDb.OleDbConnection(ADOStrcnn5_TaxDB)
                cn.Open()
                Using cmd As New OleDb.OleDbCommand("select * from Sale_TaxAc where 1=0", cn)
                    cmd.ExecuteReader().Close()
                End Using
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Yes when headquarters are kept for company accounts (HEADQTRREQUIRED set to 1).
    ''' </summary>
    Public Function RkChkCompanyWiseHqtr() As YesNo
        On Error Resume Next
        RkChkCompanyWiseHqtr = YesNo.No
        If GetParameter2DataTable("fieldname1='HEADQTRREQUIRED' and FieldValue1=1", False, 0, False).Length > 0 Then RkChkCompanyWiseHqtr = YesNo.Yes
    End Function

    ''' <summary>
    ''' 1 lists opening-bill series by the bill type, 2 lists every series (TYPEWISESERIESNAME
    ''' holds 1 or 2; 2 when unset).
    ''' </summary>
    Public Function RkCheckTypeWiseSeriesName() As Integer
        On Error Resume Next
        Dim dr() As DataRow = GetParameter2DataTable("fieldname1='TYPEWISESERIESNAME'", False, 0, False)
        RkCheckTypeWiseSeriesName = 2
        If dr.Length > 0 AndAlso Val(dr(0)("FieldValue1").ToString) = 1 Then RkCheckTypeWiseSeriesName = 1
    End Function

    ''' <summary>
    ''' The series box of an opening bill applies to DISTRIBUTION, CREDIT and DEBIT bills only; for
    ''' any other type it is emptied and locked.
    ''' </summary>
    Public Sub rKdistribution(ByRef Mform As Object)
        On Error Resume Next
        Dim t As String = Mform.TxtType.Text.Trim.ToUpper
        Dim useSeries As Boolean = (t = "DISTRIBUTION" Or t = "CREDIT" Or t = "DEBIT")
        If Not useSeries Then Mform.Text44.Text = ""
        Mform.Text44.Enabled = useSeries
    End Sub

    ''' <summary>
    ''' Takes the current opening-bill row of DgParty back into the entry boxes for editing and
    ''' empties its cells; the row index is kept in txtcindexparticular.
    ''' </summary>
    Public Sub rKOpningbancedetailAddUp(ByRef Mform As Object)
        On Error Resume Next
        Dim cindex As Integer = Mform.DgParty.CurrentRow.Index
        If Cell(Mform.DgParty.Item(0, cindex).Value) = "" And Cell(Mform.DgParty.Item(1, cindex).Value) = "" Then Exit Sub
        Mform.txtcindexparticular.Text = cindex
        Mform.TxtType.Text = Cell(Mform.DgParty.Item(0, cindex).Value)
        Mform.Text15.Text = Cell(Mform.DgParty.Item(1, cindex).Value)
        Mform.Text16.Text = Cell(Mform.DgParty.Item(2, cindex).Value)
        Mform.Text21.Text = Cell(Mform.DgParty.Item(3, cindex).Value)
        Mform.Text20.Text = Cell(Mform.DgParty.Item(4, cindex).Value)
        Mform.Text24.Text = Cell(Mform.DgParty.Item(5, cindex).Value)
        Mform.Text22.Text = Cell(Mform.DgParty.Item(6, cindex).Value)
        Mform.TxtSalesPerson.Text = Cell(Mform.DgParty.Item(7, cindex).Value)
        Mform.Text44.Text = Cell(Mform.DgParty.Item(8, cindex).Value)
        Mform.Txtsaleperno.Text = Cell(Mform.DgParty.Item(9, cindex).Value)
        For k As Integer = 0 To 9
            Mform.DgParty.Item(k, cindex).Value = ""
        Next
        Mform.TxtType.Focus()
    End Sub

    ''' <summary>
    ''' Lets the user pick an ID-proof image; it is shown in pic and Image3 and its path kept in
    ''' Text53.
    ''' </summary>
    Public Sub KIdProofBrowsep(ByRef Mform As Object, ByRef pic As Object, ByRef target As Object)
        On Error Resume Next
        Using dlg As New OpenFileDialog
            dlg.Filter = "Image Files|*.jpg;*.jpeg;*.bmp;*.gif;*.png|All Files|*.*"
            If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
            Dim img As Image
            Using fs As New IO.FileStream(dlg.FileName, IO.FileMode.Open, IO.FileAccess.Read)
                img = New Bitmap(Image.FromStream(fs))
            End Using
            pic.BackgroundImage = img
            pic.BackgroundImageLayout = ImageLayout.Stretch
            Mform.Image3.Image = img
            Mform.Text53.Text = dlg.FileName
            Mform.Command17.Text = "R&EMOVE"
        End Using
    End Sub

End Module
