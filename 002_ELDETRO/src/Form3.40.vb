' Loads a chosen party into the sales form and prepares the party's customer panels. aschngparty
' first clears every party-related control and contact string. It then reads the party's row from
' the in-memory PartyTableAll and fills name, address, state, tax number, discount and cash/credit
' fields. Next it labels the supply by comparing the party's state code with the one in
' Mytable1000. Finally it recovers the code from the end of TextParty and calls
' runPartyChangeBackgroundWorker, which fills the FLX1 grids. Separately, bgwParty builds and runs
' a DAO party query off the UI thread and passes the recordset on to bgwParty2.
Imports System.Data.SqlClient
Imports System.Math
Imports ADODB
Imports MSHierarchicalFlexGridLib
Imports System.ComponentModel
Imports System.Collections.Generic
Imports Newtonsoft.Json
Imports System.Data.OleDb
Imports PMSWNET.clsMasterGstNew
Imports PMSWNET.SalesGstHelper
Imports pmsCommonNet4
Imports DateFormatDll

Partial Friend Class Form3
    Inherits System.Windows.Forms.Form

#Region "Designer Variables"
    ''' <summary>
    ''' Second worker in the chain; bgwParty_RunWorkerCompleted starts it with the DAO recordset
    ''' that bgwParty produced.
    ''' </summary>
    Public WithEvents bgwParty2 As System.ComponentModel.BackgroundWorker
#End Region
    ''' <summary>
    ''' Resets all party fields before the lookup, so an empty code leaves the form blank. Because
    ''' L0 does Resume Next, a failing statement (for example a missing column) is skipped and that
    ''' field keeps the cleared value.
    ''' </summary>
    Public Sub aschngparty(ByVal code As String)
        On Error GoTo L0
        Text2.Text = ""
        Text3.Text = ""

        txtMobileNo.Tag = ""
        txtMobileNo.Text = ""
        Combo25.Text = ""
        pmsFrmDistributionObjectControls.Text29.Text = ""
        txtCommon(4).Text = ""
        txtCommon(5).Text = ""
        pmsFrmDistributionObjectControls.txtDeliveryAddress.Text = ""
        pmsFrmDistributionObjectControls.lblHeadQtr.Text = ""
        pmsFrmDistributionObjectControls.lblContactPer.Text = ""
        LabelShow(32).Text = ""
        Label65.Text = ""
        Label65.Tag = ""
        Text32.Text = ""
        LabelShow(36).Text = ""
        LabelShow(34).Text = ""
        asPartyVatNo = ""
        smsPPhone1 = ""
        smsPPhone2 = ""
        smsPPhone3 = ""
        smsPAdd1 = ""
        smsPAdd2 = ""
        smsPAdd3 = ""
        smsPCity = ""
        smsPState = ""
        smsPBSTNo = ""
        smsPCSTNo = ""
        smsPContactPerson = ""
        smsPFax = ""
        smsPEmail = ""
        smsPDLNo = ""
        smsPPinCode = ""
        txtPcode.Text = ""

        Dim mytable As New DataTable
        ' An empty code exits after clearing but before TextParty is written, so TextParty keeps
        ' the previous party's text.
        If code = "" Then
            Exit Sub
        End If
        txtPcode.Text = code.ToString
        mytable.Clear()
        ' The code is concatenated straight into the filter expression, so it must be numeric text
        ' for "pcode=" to match.
        mytable = pmsReturnDataFromDatatable(PartyTableAll, "pcode=" & code.ToString, "")


        If mytable.Rows.Count > 0 Then
            Dim c As String = ""
            Dim c1 As String = ""
            Dim c2 As String = ""
            c1 = mytable.Rows(0).Item("Pname").ToString
            ' TextParty is name, four spaces, city, four spaces, code, e.g. "ABC    Pune    125";
            ' the trailing code is parsed back out near the end of this method.
            c = c1 & "    "
            c2 = mytable.Rows(0).Item("city").ToString
            c = c & c2
            c = c & "    " & code
            TextParty.Text = c
            ' The sms contact strings are filled only when RegistrationNo is set; otherwise they
            ' stay empty from the reset above.
            If RegistrationNo <> "" Then
                smsPPhone1 = mytable.Rows(0).Item("phone1").ToString

                smsPPhone2 = mytable.Rows(0).Item("phone2").ToString

                smsPPhone3 = mytable.Rows(0).Item("phone3").ToString

                smsPAdd1 = mytable.Rows(0).Item("address1").ToString

                smsPAdd2 = mytable.Rows(0).Item("address2").ToString

                smsPAdd3 = mytable.Rows(0).Item("address3").ToString

                smsPCity = mytable.Rows(0).Item("city").ToString

                smsPState = mytable.Rows(0).Item("statename").ToString

                smsPBSTNo = mytable.Rows(0).Item("bstno").ToString

                smsPCSTNo = mytable.Rows(0).Item("cstno").ToString

                smsPContactPerson = mytable.Rows(0).Item("contactperson").ToString

                smsPFax = mytable.Rows(0).Item("faxno").ToString

                smsPEmail = mytable.Rows(0).Item("email").ToString

                smsPDLNo = mytable.Rows(0).Item("dlno").ToString

                smsPPinCode = mytable.Rows(0).Item("pincode").ToString

                If UseSMS = True Then

                End If
                If UseMAIL Then
                    If smsPEmail.Trim = "" Then

                    End If

                End If

            End If
            ' With an empty Tag, Text2 shows the drug licence column (dlno) and Text3 shows
            ' "address1,city"; otherwise they show address1 and address2.
            If txtMobileNo.Tag = "" Then
                If IsDBNull(mytable.Rows(0).Item("dlno")) = False Then
                    Text2.Text = mytable.Rows(0).Item("dlno").ToString
                Else
                    Text2.Text = ""
                End If

            Else
                Text2.Text = mytable.Rows(0).Item("address1").ToString
            End If
            Dim aad As String = ""
            ' Example: address1 "12 Main St" and city "Pune" give "12 Main St,Pune". A blank
            ' address gives just the city, and a blank city leaves a trailing comma.
            If Len(mytable.Rows(0).Item("address1").ToString) > 0 Then
                aad = mytable.Rows(0).Item("address1").ToString & ","
            End If
            If Len(mytable.Rows(0).Item("city").ToString) > 0 Then
                aad = aad & mytable.Rows(0).Item("city").ToString
            End If
            If txtMobileNo.Tag = "" Then
                Text3.Text = aad
            Else
                Text3.Text = mytable.Rows(0).Item("address2").ToString

            End If

            ' Transport is copied only when Command22(1) is visible and pmsIxvalinEnt is False.
            If Command22(1).Visible Then
                If pmsIxvalinEnt = False Then
                    If IsDBNull(mytable.Rows(0).Item("transport").ToString) = False Then
                        pmsFrmDistributionObjectControls.Text29.Text = mytable.Rows(0).Item("transport").ToString
                    Else
                        pmsFrmDistributionObjectControls.Text29.Text = ""
                    End If

                End If
            End If

            Combo25.Text = mytable.Rows(0).Item("billingon").ToString

            ' A blank invoice date only prompts the user and moves focus; loading of the party
            ' continues.
            If IsMaskDateBlank(Text6) = True Then
                MessageBox.Show("Please Enter The Inv. Date")
                Text6.Focus()
            Else
            End If
            If IsDBNull(mytable.Rows(0).Item("PHONE1").ToString) Then
                txtMobileNo.Text = ""
            Else
                txtMobileNo.Text = mytable.Rows(0).Item("PHONE1").ToString
            End If
            txtCommon(4).Text = ""
            txtCommon(5).Text = ""
            txtCommon(4).Text = mytable.Rows(0).Item("statename").ToString
            txtCommon(5).Text = mytable.Rows(0).Item("StateCode").ToString
            ' The state name stays editable only when the party has no state code (blank or "0");
            ' a known code locks it and gives it a white background.
            If LTrim(RTrim(txtCommon(5).Text)) = "" Or LTrim(RTrim(txtCommon(5).Text)) = "0" Then

                txtCommon(4).Enabled = True
                txtCommon(4).TabStop = True
                txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            Else

                txtCommon(4).BackColor = Color.White
                txtCommon(4).Enabled = False
                txtCommon(4).TabStop = False
            End If
            ' A "0" state code is shown as blank, which is also what the intra/inter-state
            ' comparison below then sees.
            If txtCommon(5).Text = "0" Then
                txtCommon(5).Text = ""
            End If
            ' With GST inactive, the state name is editable whatever the state code.
            If pmsGSTActive = False Then
                txtCommon(4).Enabled = True
                txtCommon(4).TabStop = True
                txtCommon(4).BackColor = System.Drawing.ColorTranslator.FromOle(&HC0FFFF)
            End If

            Dim partyVatNo As String = ""
            partyVatNo = mytable.Rows(0).Item("bstno").ToString
            pmsFrmDistributionObjectControls.txtDeliveryAddress.Text = ""
            ' Place of delivery is filled only for parties with no bstno.
            If partyVatNo = "" Then

                pmsFrmDistributionObjectControls.txtDeliveryAddress.Text = CStr(IIf(IsDBNull(mytable.Rows(0).Item("PLACEOFDELIVERY").ToString) = True, "", mytable.Rows(0).Item("PLACEOFDELIVERY").ToString))

            End If
            Label65.Text = ""
            Label65.Tag = ""
            ' When Mytable328 names a local tax, Label65 carries the party's bstno and its
            ' GSTINTYPE in Tag. Otherwise Label65 shows the tax name itself, so it is non-empty
            ' either way whenever that setting has text.
            If Mytable328.Fields("LocalTaxName").Value.ToString.Trim.Length > 0 Then
                If pmsGSTActive Then
                    LabelShow(32).Text = "GSTIN"
                Else
                    LabelShow(32).Text = Mytable328.Fields("LocalTaxName").Value.ToString.Trim
                End If

                Label65.Text = mytable.Rows(0).Item("bstno").ToString.Trim
                Label65.Tag = mytable.Rows(0).Item("GSTINTYPE").ToString
            Else
                Label65.Text = Mytable328.Fields("LocalTaxName").Value.ToString.Trim
            End If
            ' The discount is rounded to two decimals through Format and Val, e.g. 2.456 becomes
            ' "2.46" and then 2.46. Zero, negative or non-numeric values leave it at 0.
            less = 0
            If Val(mytable.Rows(0).Item("less").ToString) > 0 Then
                less = Val(Format(mytable.Rows(0).Item("less"), "########0.00"))
            End If
            Text32.Text = less.ToString.Trim
            ' A defaultcashcredit of 1 selects Cash and 2 selects Credit; any other value leaves
            ' Combo9 as it was.
            If Val(mytable.Rows(0).Item("defaultcashcredit").ToString) = 1 Then
                Combo9.Text = "Cash"
            ElseIf Val(mytable.Rows(0).Item("defaultcashcredit").ToString) = 2 Then
                Combo9.Text = "Credit"
            End If
        End If
        ' This runs even when no party row was found.
        ShowDealingPartyMessage(CInt(Val(code)))
        txtMobileNo.Tag = ""
        ' The state code in Mytable1000 is compared with the party's code in txtCommon(5); a match
        ' means intra-state. A non-empty Label65 then decides registered versus unregistered.
        If Mytable1000.Fields.Item("statecode").Value = txtCommon(5).Text Then
            LabelShow(36).Text = "Intra-State Supply"
            If Label65.Text <> "" Then
                LabelShow(34).Text = "Registered State Supply"

            Else
                LabelShow(34).Text = "Un-Registered State Supply"

            End If
        Else
            LabelShow(36).Text = "Inter-State Supply"
            If Label65.Text <> "" Then
                LabelShow(34).Text = "Registered Inter-State Supply"

            Else
                LabelShow(34).Text = "Un-Registered Inter-State Supply"

            End If
        End If

        asPartyVatNo = ""

        If mytable.Rows.Count > 0 Then
            asPartyVatNo = mytable.Rows(0).Item("bstno").ToString.Trim

            ' Preselects the party's sales person when msrno is positive, salespersonshow is on
            ' and MsrExists is 0. This sets RowFilter on PartyTableAll's shared DefaultView, which
            ' stays filtered after this method returns.
            If Val(mytable.Rows(0).Item("msrno").ToString) > 0 Then
                If Mytable328.Fields.Item("salespersonshow").Value = True Then

                    If MsrExists = 0 Then
                        Dim d As New DataView

                        d = PartyTableAll.DefaultView
                        d.RowFilter = "pcode=" & mytable.Rows(0).Item("msrno").ToString
                        If d.Count > 0 Then
                            Combo18.SelectedValue = d.Item(0)("pcode")
                        End If
                    Else


                    End If

                End If

            End If
        End If
        If Not mytable Is Nothing AndAlso mytable.Rows.Count > 0 Then
            pmsFrmDistributionObjectControls.lblContactPer.Text = mytable.Rows(0).Item("contactperson").ToString
            pmsFrmDistributionObjectControls.lblHeadQtr.Text = mytable.Rows(0).Item("DISTRICTNAME").ToString
        Else
            pmsFrmDistributionObjectControls.lblContactPer.Text = ""
            pmsFrmDistributionObjectControls.lblHeadQtr.Text = ""
        End If
        ' The code is the text after the last space: for "ABC    Pune    125", LastIndexOf gives
        ' the space before "125", plus one, so Substring returns "125". A non-numeric tail makes
        ' CLng fail, and Resume Next skips the call.
        Dim cpcode As String
        cpcode = TextParty.Text
        If cpcode = "" Then Exit Sub
        mm = cpcode.LastIndexOf(" ") + 1
        rr = cpcode.Substring(mm).Trim
        runPartyChangeBackgroundWorker(CLng(rr))
        Exit Sub
L0:
        Resume Next
    End Sub
    ''' <summary>
    ''' Runs on the calling thread. It returns 0 when no sale invoice date can be obtained and
    ''' otherwise returns without an explicit value. Each FLX1.Count check keeps a panel from being
    ''' filled unless the grid at that index exists.
    ''' </summary>
    Private Function runPartyChangeBackgroundWorker(ByVal pCODE As Long)
        On Error Resume Next
        Dim lastInvDate As Date
        Dim intPCode As Integer = pCODE
        If TryGetSaleInvoiceDate(lastInvDate) = False Then
            Return 0
        End If

        If Mytable328.Fields("showcurrentbal").Value = -1 Then

            If Label43.Visible = True Then
            End If
        End If
        ' ShowCustomerInfo(0) enables the top-invoices panel and ShowCustomerInfo(1) the
        ' frequent-products panel; a value of 0 or below skips each one.
        If Val(ShowCustomerInfo(0)) > 0 Then
            CustInfoObject.asShowTopInvoices(CStr(intPCode), G_Con.ConnectionString, tmrLifting)
        End If
        If Val(ShowCustomerInfo(1)) > 0 Then
            CustInfoObject.asShowMostFrequentProducstXML(CStr(intPCode), G_OleCon, tmrLifting)
        End If


        Dim CustShow As New pmsCommonNet4.clsSmallUtilities

        If FLX1.Count > 1 Then
            CustShow.asShowPendingOrderAndChallan(Val(CStr(intPCode)), Text6.Text, G_Con.ConnectionString, FLX1.Item(1), "SALE")
        End If
        If FLX1.Count > 5 Then
            CustShow.asShowPendingQuotationInfo(G_Con.ConnectionString, Val(CStr(intPCode)), FLX1.Item(5))
        End If
        If FLX1.Count > 6 Then
            asLastInvGross.asShowPartyCreditLimit(G_Con.ConnectionString, FLX1.Item(6), Val(CStr(intPCode)), "SALE")
        End If


        Dim CustInfoshowUnadjustedCredits As New pmsPartyProductInformation
        If FLX1.Count > 4 Then
            ' Grid 4 is shaped to 2 rows by 3 columns. Its header row gets the same caption in
            ' every cell so that merging row 0 shows one title, before asShowUnadjustedCredits
            ' fills it together with grid 2.
            FLX1.Item(4).Rows = 2
            FLX1.Item(4).Cols = 3
            FLX1.Item(4).MergeCells = MergeCellsSettings.flexMergeRestrictRows
            FLX1.Item(4).TextMatrix(0, 0) = "UN-ADJUSTED CREDIT NOTE"
            FLX1.Item(4).TextMatrix(0, 1) = "UN-ADJUSTED CREDIT NOTE"
            FLX1.Item(4).TextMatrix(0, 2) = "UN-ADJUSTED CREDIT NOTE"
            FLX1.Item(4).MergeRow(0) = True
            CustInfoshowUnadjustedCredits.asShowUnadjustedCredits(intPCode, G_Con.ConnectionString, FLX1.Item(4), FLX1.Item(2))

        End If

    End Function
    ''' <summary>
    ''' Runs on a worker thread and takes pcode, pmsGSTActive, mobNo and RegistrationNo from the
    ''' dictionary argument. strFilter is the query's tail (state columns, FROM and WHERE), and
    ''' strSql prepends the party columns to it. A pending cancellation sets Cancel, reports
    ''' progress 0 and exits without querying.
    ''' </summary>
    Private Sub bgwParty_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwParty.DoWork
        On Error Resume Next
        If bgwParty.CancellationPending = True Then
            e.Cancel = True
            bgwParty.ReportProgress(0)
            Exit Sub
        End If
        Dim dataPassed As Dictionary(Of String, Object) = New Dictionary(Of String, Object)()
        dataPassed = CType(e.Argument, Dictionary(Of String, Object))
        Dim myPCode As Integer
        myPCode = CType(dataPassed("pcode"), Integer)
        Dim strFilter As String
        ' With GST active, the state name comes from statemaster through a left join; without GST
        ' it comes from party.state. A non-empty mobNo adds an inner join to SALE on phone1, so
        ' only parties with a sale under the same phone are returned, one row per matching sale.
        If dataPassed("pmsGSTActive") = True Then

            If dataPassed("mobNo") = "" Then
                strFilter = " " & "statemaster.statename as state,party.statecode from party" & " " & "left join statemaster on party.statecode=statemaster.statecode  where party.pcode=" & LTrim(Str(myPCode))
            Else
                strFilter = " " & "statemaster.statename as state,party.statecode from (([party]" & " " & "INNER JOIN SALE ON party.phone1=sale.phone1)" & " " & "left join statemaster on party.statecode=statemaster.statecode)  where party.pcode =" & LTrim(Str(myPCode))
            End If
        Else


            If dataPassed("mobNo") = "" Then
                strFilter = " party.state,party.statecode from party" & " " & "where" & " " & "party.pcode=" & myPCode.ToString.Trim

            Else
                strFilter = " party.state,party.statecode " & " " & "from ([party]" & " " & "INNER JOIN SALE ON party.phone1=sale.phone1)" & " " & " where party.pcode=" & myPCode.ToString.Trim
            End If

        End If

        Dim strSql As String
        ' ad1 and ad2 are party.address1 and party.address2, except where SALE is joined in. There
        ' the iif prefers the sale's address when it is non-empty and falls back to the party's
        ' otherwise.
        If dataPassed("RegistrationNo") <> "" Then
            If dataPassed("mobNo") = "" Then
                strSql = "select party.bstno,party.gstintype,party.placeofsupply,party.PLACEOFDELIVERY,party.transport,party.creditlimit,party.less,party.pcode,party.pname,party.address1 ,party.address2 , party.address3,party.city,party.dlno,party.billingon,party.phone1,party.phone2, party.phone3, party.cstno,party.pincode,party.email, party.faxno, party.contactperson," & " " & " party.address1 as ad1, party.address2 as ad2, " & strFilter
            Else


                strSql = "select party.bstno,party.gstintype,party.placeofsupply,party.PLACEOFDELIVERY,party.transport,party.creditlimit,party.less,party.pcode,party.pname,party.address1 , party.address2,party.address3,party.city,party.dlno,party.billingon,party.phone1,party.phone2, party.phone3, party.cstno,party.pincode,party.email, party.faxno, party.contactperson, " & "iif(sale.address1 is null or sale.address1='',party.address1,sale.address1)" & " " & "as ad1," & " " & " iif(sale.address2 is null or sale.address2='',party.address2,sale.address2)" & " " & "as ad2, " & strFilter
            End If
        Else
            ' In this branch the sale-address columns are selected only when mobNo is exactly "1".
            If dataPassed("mobNo") = "1" Then
                strSql = "select party.bstno,party.gstintype,party.placeofsupply,party.PLACEOFDELIVERY,party.transport,party.creditlimit,party.less,party.pcode,party.pname,party.address1 ,party.address2 ,party.address3,party.city,party.dlno,party.billingon,party.phone1,party.phone2, party.phone3, party.cstno,party.pincode,party.email, party.faxno, party.contactperson," & " " & "iif(sale.address1 is null or sale.address1='',party.address1,sale.address1)" & " " & "as ad1," & " " & " iif(sale.address2 is null or sale.address2='',party.address2,sale.address2)" & " " & "as ad2 " & strFilter
            Else
                strSql = "select party.bstno,party.gstintype,party.placeofsupply,party.PLACEOFDELIVERY,party.transport,party.creditlimit,party.less,party.pcode,party.pname,party.address1, party.address2,party.address1 as ad1,party.address2 as ad2, party.address3,party.city,party.dlno,party.billingon,party.phone1,party.phone2, party.phone3, party.cstno,party.pincode,party.email, party.faxno, party.contactperson, " & strFilter
            End If

        End If

        Dim rs1 As Microsoft.Office.Interop.Access.Dao.Recordset
        ' A forward-only DAO recordset is handed on as the result, so its rows can be read only
        ' once, in order.
        rs1 = Db.OpenRecordset(strSql, Microsoft.Office.Interop.Access.Dao.RecordsetTypeEnum.dbOpenForwardOnly)
        e.Result = rs1
    End Sub

    ''' <summary>
    ''' A cancelled run does nothing. Otherwise the recordset is forwarded to bgwParty2, and it is
    ''' not passed on if bgwParty2 is still busy.
    ''' </summary>
    Private Sub bgwParty_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwParty.RunWorkerCompleted

        On Error Resume Next
        If e.Cancelled = True Then


        Else

            If bgwParty2.IsBusy <> True Then
                bgwParty2.RunWorkerAsync(e.Result)
            Else


            End If

        End If


    End Sub


End Class
