' Copies accounting and stock documents for a chosen date range from another password-protected
' Access file into the receiving company data. The sub first probes both sides through DAO for
' matching header and detail tables, then fills the shared cusParty dialog with importable types,
' conversion options, tax plans and salesmen, and turns the user's picks into flags. Next it
' copies tax plans the receiving side lacks, optionally gathers bill-number gaps and bill series,
' and hands each selected type to its own import routine. cnp (pms.ADOStrcnn) and dbs1 address the
' receiving side, con1 and dbs the chosen file, and all four flow into those routines.
Imports ADODB

Partial Module Sk_ModImportData

    ''' <summary>
    ''' Takes no arguments. Everything it needs comes from pms, the cusParty form and the dialogs it
    ''' raises. Its effects are the rows written into the receiving database, plus one count message
    ''' for each imported type.
    ''' </summary>
    Public Sub SK_ImportDataFromExtDb_130510()
        ' Any runtime error jumps to L12, whose Resume Next carries on at the statement after the
        ' one that failed. The table probes below depend on this: a TableDefs lookup for a missing
        ' table fails, its assignment is skipped, and the name variable keeps the empty string it
        ' was given just before.
        On Error GoTo L12
        Dim TK_Imp As Integer
        ' In a VB Dim list only the last name takes the As type. Here StockSameField, AdjustStr,
        ' IS_Newtext and Mno are Object, and only FrmAmrNo is String. The same holds on every
        ' other multi-name Dim line in this sub.
        Dim StockSameField, AdjustStr, IS_Newtext, Mno, FrmAmrNo As String
        Dim SlBnTxt As Object
        Dim SlBYtextBL_Dt, SlBYtextBL_Mt As Double
        Dim FsIds, Fslsh, Max_Sno As String
        Dim Tmp_id, FSlsh_Dt As Integer
        Dim Tmp_Text As Object
        Dim mx_bl, TmpRs, ImpSno As Integer
        Dim NewRs As String
        Dim ImpMainDtRs, TmpImptoutDt As Integer
        Dim TmpTable As String
        Dim MaxLng As Integer
        Dim Strpb As String
        Dim LastMoVr As Object
        Dim TmpVrP As Integer
        Dim LblTx As String
        ' These option flags end up as 5 when the matching List4 text is selected and 0 otherwise.
        ' Only Sal_ToutReNew, the last name, is Integer; the others are Object.
        Dim PartySelectionForSale, RemoveDiscByTax, NewSernoForTin, BySelectedBill, SlPr_TaxRef, Sal_ToutReNew As Integer
        Dim mnyPID As String
        Dim mnyA As Integer
        Dim mnyP_Accs As String
        ' slType is Object, since only rtTinSupporter is typed Integer on this line. It is later
        ' given both the string "0" and the number 5, and is compared with 0 through late binding.
        Dim slType, J, AccIdx, rtTinSupporter As Integer
        Dim Head_Accs As String
        Dim entd, SelectParty, SingleBillDt As Integer
        ' Conversion and salesman flags are set to 1 when the matching List2 position is selected
        ' and 0 otherwise. Only the last name on each of these lines is Integer.
        Dim CreditNewIfExist, MoneyNewIfExist, OrderInBySalesman, PoBySalesman, MoneyBySalesman, ToutBySalesman, SaleBySalesman, ToutToSaleByMTax As Integer
        Dim TinToPurByMTax, PurToTout, PurToSale, SaleToPur, TinToSale, SaleToTin, ToutToTin, TinToPurchase, PurToTransferIn, PoToPurchase As Integer
        Dim ToutToSale, SaleToTout, TinByTax, PurByTax, ToutByTax, SaleByTax, Pty_EnAble As Integer
        Dim party_CO, party_company, party_money, party_tout, party_sale As String
        Dim MaxRcd11 As Integer
        Dim Tbl1, Tbl2, Tbl3, Tbl4 As String
        Dim FrmYear, ToYear As String
        Dim J_yrfrom, J_yrto, NM_1, NM_2 As String
        Dim strconn2, ipath As String
        Dim ixFily As Integer
        Dim ansMainDb, upwd As String
        ' rs_cn and rs_cn1 hold a party row from the receiving and the source side, and rs1a and
        ' rs2a hold the matching groupaccount rows. All four are recreated for each tax-plan row
        ' in the copy loop.
        Dim rs_cn As New Recordset
        Dim rs1a As New Recordset
        Dim rs_cn1 As New Recordset
        Dim rs2a As New Recordset
        Dim rsBs, rsBs1 As Recordset
        Dim rsTax1 As New Recordset
        Dim rsTax As New Recordset
        Dim rsSeries As New Recordset

        ' The open dialog starts in WArea and lists only .accdb files. The file picked here
        ' becomes the source database.
        pms.MDIForm1.CommonDialog1Open.InitialDirectory = WArea
        pms.MDIForm1.CommonDialog1Open.Filter = "Access Files (*.accdb)|*.accdb"
        pms.MDIForm1.CommonDialog1Open.FilterIndex = 2
        pms.MDIForm1.CommonDialog1Open.ShowDialog()
        ' The same password, pms.D_pwd, is used for the source file and for the receiving file in
        ' both the ADO and DAO opens below.
        upwd = pms.D_pwd
        ansMainDb = pms.MDIForm1.CommonDialog1Open.FileName
        ' Cancelling the dialog leaves FileName empty, so nothing is opened and the sub ends.
        If ansMainDb.Trim = "" Then Exit Sub

        Dim SqlString, SqlString1, AccFields, AccFields1, StrLenGroupName, StrLenGroupName1 As String
        Dim StrGrp1, StrGrp2, StrGrp3, StrGrp4, SqlParty, StrAccountID1, strTOut, strBSL1, SqlStringDT As String
        Dim TmpStr1, StrGL1, StrGL2, strBS, StrGL3, strBS1, StrGL4 As String
        Dim Prs As Boolean
        Dim cnp As ADODB.Connection
        Dim rs As New Recordset

        'Check For Extra Field
        SqlString = "Select * From Processing"
        ' Opens Processing on the global connection only to learn whether it exposes any columns.
        ' Prs later decides, together with a Processing table in the source file, whether
        ' PRODUCTION is offered.
        rs.Open(SqlString, pms.G_Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        ixFily = rs.Fields.Count
        If Val(ixFily) > 0 Then
            Prs = True
        Else
            Prs = False
        End If
        ' rs is closed because the same object is reopened on the source connection right after.
        ' ADO raises an error when Open is called on a Recordset that is still open.
        If rs IsNot Nothing Then
            rs.Close()
        End If

        ' ipath is the receiving database file, pms.fileName with .accdb appended, and it is
        ' opened through DAO as dbs1. The ADO side of the receiving data comes from pms.ADOStrcnn.
        ipath = pms.fileName & ".accdb"
        ' ACE OLEDB 12.0 connection string for the chosen file, carrying the shared password. con1
        ' opens with it, and every source-side ADO query below runs on con1.
        strconn2 = ("Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" & ansMainDb & ";Persist Security Info=False;Jet OLEDB:Database Password=" & upwd) & ""
        Dim con1 As ADODB.Connection
        Dim rs1, rs2, rs3 As ADODB.Recordset
        ' These DAO handles serve the TableDefs probes here and are also passed to each import
        ' routine: dbs is the chosen file and dbs1 is the receiving file.
        Dim dbs As Microsoft.Office.Interop.Access.Dao.Database = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(ansMainDb, False, False, ";pwd=" & upwd & "")
        Dim dbs1 As Microsoft.Office.Interop.Access.Dao.Database = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(ipath, False, False, ";pwd=" & upwd & "")
        cnp = New ADODB.Connection
        con1 = New ADODB.Connection
        rs1 = New Recordset
        rs2 = New Recordset
        rs3 = New Recordset
        con1.Open(strconn2)
        cnp.Open(pms.ADOStrcnn)

        rs = New Recordset
        ' The source's Dt table supplies the default range for the date dialog, converted to
        ' dd/MM/yyyy for display. An empty yearfrom or yearto leaves the matching bound empty.
        SqlString1 = "Select * From Dt"
        rs.Open(SqlString1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If rs.Fields("yearfrom").Value <> "" Then
            J_yrfrom = Format(CDate(rs.Fields("yearfrom").Value), "dd/MM/yyyy")
        End If
        If rs.Fields("yearto").Value <> "" Then
            J_yrto = Format(CDate(rs.Fields("yearto").Value), "dd/MM/yyyy")
        End If
        If rs IsNot Nothing Then
            rs.Close()
        End If

        Dim AdjustEnable, PurrtnEnable, trtnEnable, tinrtnEnable, toutrtnEnable, packrtnEnable As Boolean
        Dim ans1 As Integer = 0
        Dim PurToTin, PurNeTin As Short
        Dim rsCheck1 As ADODB.Recordset
        Dim AccGroup() As String
        Dim frmList As cusParty
        Dim seslBY, NoTUpk As Boolean

        ' The date dialog is seeded with the source's year bounds, and any positive result aborts
        ' the import. The range the user confirms is then read from pms.cdt1 and pms.cdt2.
        ans1 = SK_AskDateDialog(0, J_yrfrom, J_yrto, "DT")
        If ans1 > 0 Then Exit Sub

        ' Access SQL reads #...# date literals month first, so the range is formatted MM/dd/yyyy
        ' for every WHERE clause. For example, 5 March 2013 becomes #03/05/2013#.
        FrmYear = Format(pms.cdt1, "MM/dd/yyyy")
        ToYear = Format(pms.cdt2, "MM/dd/yyyy")
        ' cusParty is the form's default instance and still holds items from any earlier run, so
        ' its four lists are emptied before they are refilled.
        cusParty.List1.Items.Clear()
        cusParty.List2.Items.Clear()
        cusParty.List3.Items.Clear()
        cusParty.List4.Items.Clear()

        'check both databases for existing tables
        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = ""
        Tbl2 = ""
        ' If either file lacks Adjustvalue, this lookup fails, the assignment is skipped and the
        ' name stays empty. AdjustEnable is therefore True only when both files have the table;
        ' any of the first six conversion options sets it back to False later.
        Tbl1 = dbs.TableDefs("Adjustvalue").Name
        Tbl2 = dbs1.TableDefs("Adjustvalue").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            AdjustEnable = True
        Else
            AdjustEnable = False
        End If

        Tbl1 = ""
        Tbl2 = ""
        ' The five return-detail probes work the same way, each needing the table in both files.
        ' The resulting flags are passed on to the import routines chosen at the end.
        Tbl1 = dbs.TableDefs("PurReturnDetail").Name
        Tbl2 = dbs1.TableDefs("PurReturnDetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            PurrtnEnable = True
        Else
            PurrtnEnable = False
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl1 = dbs.TableDefs("salesreturndetail").Name
        Tbl2 = dbs1.TableDefs("salesreturndetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            trtnEnable = True
        Else
            trtnEnable = False
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl1 = dbs.TableDefs("TinReturnDetail").Name
        Tbl2 = dbs1.TableDefs("TinReturnDetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            tinrtnEnable = True
        Else
            tinrtnEnable = False
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl1 = dbs.TableDefs("toutreturndetail").Name
        Tbl2 = dbs1.TableDefs("toutreturndetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            toutrtnEnable = True
        Else
            toutrtnEnable = False
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl1 = dbs.TableDefs("packreturndetail").Name
        Tbl2 = dbs1.TableDefs("packreturndetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            packrtnEnable = True
        Else
            packrtnEnable = False
        End If

        ' For the paired blocks from here on, a document type is added to List1 only when its
        ' header and detail tables exist both in the source (Tbl1, Tbl2) and in the receiving file
        ' (Tbl3, Tbl4). All four names are cleared first, so a result from an earlier probe cannot
        ' carry into this one.
        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Money").Name
        Tbl2 = dbs.TableDefs("Moneydetail").Name
        Tbl3 = dbs1.TableDefs("Money").Name
        Tbl4 = dbs1.TableDefs("Moneydetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("MONEY")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Voucher").Name
        Tbl2 = dbs.TableDefs("Voucherdetail").Name
        Tbl3 = dbs1.TableDefs("Voucher").Name
        Tbl4 = dbs1.TableDefs("Voucherdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("VOUCHER")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Journal").Name
        Tbl2 = dbs.TableDefs("Journaldetail").Name
        Tbl3 = dbs1.TableDefs("Journal").Name
        Tbl4 = dbs1.TableDefs("Journaldetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("JOURNAL")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Purchase").Name
        Tbl2 = dbs.TableDefs("Purchasedetail").Name
        Tbl3 = dbs1.TableDefs("Purchase").Name
        Tbl4 = dbs1.TableDefs("Purchasedetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("PURCHASE")
            End If
        End If

        'Transferin
        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Transferin").Name
        Tbl2 = dbs.TableDefs("Transferindetail").Name
        Tbl3 = dbs1.TableDefs("Transferin").Name
        Tbl4 = dbs1.TableDefs("Transferindetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("TRANSFERIN")
            End If
        End If

        'Sale
        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Sale").Name
        Tbl2 = dbs.TableDefs("Saledetail").Name
        Tbl3 = dbs1.TableDefs("Sale").Name
        Tbl4 = dbs1.TableDefs("Saledetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("SALE")
            End If
        End If

        'Transferout
        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Transferout").Name
        Tbl2 = dbs.TableDefs("Transferoutdetail").Name
        Tbl3 = dbs1.TableDefs("Transferout").Name
        Tbl4 = dbs1.TableDefs("Transferoutdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("TRANSFEROUT")
            End If
        End If

        ' PRODUCTION needs Prs plus a Processing table in the source file. The receiving side is
        ' judged only through the global-connection query near the top.
        If Prs Then
            Tbl1 = ""
            Tbl1 = dbs.TableDefs("Processing").Name
            If Tbl1 <> "" Then
                cusParty.List1.Items.Add("PRODUCTION")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Credit").Name
        Tbl2 = dbs.TableDefs("Creditdetail").Name
        Tbl3 = dbs1.TableDefs("Credit").Name
        Tbl4 = dbs1.TableDefs("Creditdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("CREDIT")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Debit").Name
        Tbl2 = dbs.TableDefs("Debitdetail").Name
        Tbl3 = dbs1.TableDefs("Debit").Name
        Tbl4 = dbs1.TableDefs("Debitdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("DEBIT")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Challan").Name
        Tbl2 = dbs.TableDefs("Challandetail").Name
        Tbl3 = dbs1.TableDefs("Challan").Name
        Tbl4 = dbs1.TableDefs("Challandetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("CHALLAN")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Pack").Name
        Tbl2 = dbs.TableDefs("Packdetail").Name
        Tbl3 = dbs1.TableDefs("Pack").Name
        Tbl4 = dbs1.TableDefs("Packdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("PACKING")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Replacein").Name
        Tbl2 = dbs.TableDefs("Replaceindetail").Name
        Tbl3 = dbs1.TableDefs("Replacein").Name
        Tbl4 = dbs1.TableDefs("Replaceindetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("REPLACE IN")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Replaceout").Name
        Tbl2 = dbs.TableDefs("Replaceoutdetail").Name
        Tbl3 = dbs1.TableDefs("Replaceout").Name
        Tbl4 = dbs1.TableDefs("Replaceoutdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("REPLACE OUT")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Shortage").Name
        Tbl2 = dbs.TableDefs("Shortagedetail").Name
        Tbl3 = dbs1.TableDefs("Shortage").Name
        Tbl4 = dbs1.TableDefs("Shortagedetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("SHORTAGE")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Surplus").Name
        Tbl2 = dbs.TableDefs("Surplusdetail").Name
        Tbl3 = dbs1.TableDefs("Surplus").Name
        Tbl4 = dbs1.TableDefs("Surplusdetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("SURPLUS")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Breakage").Name
        Tbl2 = dbs.TableDefs("Breakagedetail").Name
        Tbl3 = dbs1.TableDefs("Breakage").Name
        Tbl4 = dbs1.TableDefs("Breakagedetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("BREAKAGE/EXPIRY")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Hold").Name
        Tbl2 = dbs.TableDefs("Holddetail").Name
        Tbl3 = dbs1.TableDefs("Hold").Name
        Tbl4 = dbs1.TableDefs("Holddetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("HOLD")
            End If
        End If

        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("Release").Name
        Tbl2 = dbs.TableDefs("Releasedetail").Name
        Tbl3 = dbs1.TableDefs("Release").Name
        Tbl4 = dbs1.TableDefs("Releasedetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("RELEASE")
            End If
        End If

        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("PURCHASE ORDER")
            End If
        End If

        'ORDER-IN
        Tbl1 = ""
        Tbl2 = ""
        Tbl3 = ""
        Tbl4 = ""
        Tbl1 = dbs.TableDefs("OrderIn").Name
        Tbl2 = dbs.TableDefs("OrderIndetail").Name
        Tbl3 = dbs1.TableDefs("OrderIn").Name
        Tbl4 = dbs1.TableDefs("OrderIndetail").Name
        If Tbl1 <> "" And Tbl2 <> "" Then
            If Tbl3 <> "" And Tbl4 <> "" Then
                cusParty.List1.Items.Add("ORDER-IN")
            End If
        End If

        ' lblStat holds the dialog's result state, and 2 is the cancel value. The same value is
        ' tested again after each ShowDialog below.
        If cusParty.lblStat.Text = 2 Then Exit Sub

        If rs IsNot Nothing Then
            ' State 1 means open, so the recordset is closed only when it actually is open, which
            ' avoids an error on Close.
            If rs.State = 1 Then rs.Close()
        End If
        rs = New Recordset
        SqlString1 = "Select Distinct Taxname As Taxname From Taxplan Order By Taxname"
        ' A static cursor is used so that RecordCount returns the real number of rows instead of
        ' -1; the checks that follow rely on that count.
        rs.Open(SqlString1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        MaxRcd11 = rs.RecordCount
        If MaxRcd11 > 0 Then
            Do While Not rs.EOF
                ' Tax plan names come from the source file. List3 lets the user restrict which
                ' plans are copied and passed on as Head_Accs.
                cusParty.List3.Items.Add(rs.Fields("Taxname").Value)
                rs.MoveNext()
            Loop
        End If
        If rs IsNot Nothing Then
            rs.Close()
        End If

        rs = New Recordset
        ' Salesmen are the parties referenced by Salespersonno on Sale, Transferout, Money,
        ' Companyorder or OrderIn within the chosen range. UNION drops duplicates, so a person who
        ' appears on several kinds of document is listed once, sorted by name.
        party_sale = "Select Distinct Party.Pname As Party From Sale INNER JOIN Party On Sale.Salespersonno = Party.Pcode Where Sale.Invdate Between #" & FrmYear & "# And #" & ToYear & "#"
        party_tout = "Select Distinct Party.Pname As Party From Transferout INNER JOIN Party On Transferout.Salespersonno = Party.Pcode Where Transferout.Invdate Between #" & FrmYear & "# And #" & ToYear & "#"
        party_money = "Select Distinct Party.Pname As Party From [Money] INNER JOIN Party On [Money].Salespersonno = Party.Pcode Where [Money].mdate Between #" & FrmYear & "# And #" & ToYear & "#"
        party_company = "Select Distinct Party.Pname As Party From Companyorder INNER JOIN Party On Companyorder.Salespersonno = Party.Pcode Where Companyorder.date Between #" & FrmYear & "# And #" & ToYear & "#"
        party_CO = "Select Distinct Party.Pname As Party From OrderIn INNER JOIN Party On OrderIn.Salespersonno = Party.Pcode Where OrderIn.date Between #" & FrmYear & "# And #" & ToYear & "#"
        SqlStringDT = party_sale & " UNION " & party_tout & " UNION " & party_money & " UNION " & party_company & " UNION " & party_CO & " Order By Party"
        rs.Open(SqlStringDT, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        MaxRcd11 = rs.RecordCount
        If MaxRcd11 > 0 Then
            ' Pty_EnAble becomes 5 only when at least one salesman was found. It decides whether
            ' the seven salesman options are added to List2 and read back from positions 17 to 23.
            Pty_EnAble = 5
            Do While Not rs.EOF
                cusParty.List4.Items.Add(rs.Fields("Party").Value)
                rs.MoveNext()
            Loop
        Else
            Pty_EnAble = 0
        End If
        cusParty.List4.ColumnWidth = 250

        ' These option lines share List4 with the salesman names and are later recognised by exact
        ' text. The wording here must match the strings tested after the dialog closes.
        cusParty.List4.Items.Add("CREATE NEW SNO FOR SALE/T. OUT")
        cusParty.List4.Items.Add("TAX MAPPER REQUIRED")
        cusParty.List4.Items.Add("IMPORT SALE/T.OUT BY SELECTED BILL NO.")
        cusParty.List4.Items.Add("CREATE NEW SNO FOR PURCHASE/T. IN")
        cusParty.List4.Items.Add("REMOVE DISC FOR T.OUT TO SALE BY M.TAXPLAN")
        cusParty.List4.Items.Add("PARTY SELECTION FOR T.OUT TO SALE BY M.TAXPLAN")
        If rs IsNot Nothing Then
            rs.Close()
        End If

        ' Selections are read back by position, not by text: 0 is SALE BY TAXPLAN, 5 is
        ' TRANSFEROUT TO SALE, and 16 is T. OUT TO SALE BY M. TAXPLAN. Positions 17 to 23 exist
        ' only when salesmen were found, and inserting or reordering an item here shifts every
        ' flag read below.
        cusParty.List2.Items.Add("SALE BY TAXPLAN")
        cusParty.List2.Items.Add("TRANSFEROUT BY TAXPLAN")
        cusParty.List2.Items.Add("PURCHASE BY TAXPLAN")
        cusParty.List2.Items.Add("TRANSFERIN BY TAXPLAN")
        cusParty.List2.Items.Add("SALE TO TRANSFEROUT")
        cusParty.List2.Items.Add("TRANSFEROUT TO SALE")
        cusParty.List2.Items.Add("PURCHASE ORDER TO PURCHASE")
        cusParty.List2.Items.Add("PURCHASE TO TRANSFERIN")
        cusParty.List2.Items.Add("TRANSFERIN TO PURCHASE")
        cusParty.List2.Items.Add("TRANSFEROUT TO TRANSFERIN")
        cusParty.List2.Items.Add("SALE TO TRANSFERIN")
        cusParty.List2.Items.Add("TRANSFERIN TO SALE")
        cusParty.List2.Items.Add("SALE TO PURCHASE")
        cusParty.List2.Items.Add("PURCHASE TO SALE")
        cusParty.List2.Items.Add("PURCHASE TO TRANSFEROUT")
        cusParty.List2.Items.Add("T.IN TO PUR BY M. TAXPLAN")
        cusParty.List2.Items.Add("T. OUT TO SALE BY M. TAXPLAN")
        If Pty_EnAble > 0 Then
            cusParty.List2.Items.Add("SALE BY SALESMAN")
            cusParty.List2.Items.Add("TRANSFEROUT BY SALESMAN")
            cusParty.List2.Items.Add("MONEY BY SALESMAN")
            cusParty.List2.Items.Add("PURCHASE ORDER BY SALESMAN")
            cusParty.List2.Items.Add("ORDER-IN BY SALESMAN")
            cusParty.List2.Items.Add("MONEY-CREATE NEW IF EXIST")
            cusParty.List2.Items.Add("CREDIT-CREATE NEW IF EXIST")
        End If
        ' List1, List2 and List3 allow extended multi-selection, so one run can combine several
        ' document types, conversions and tax plans.
        cusParty.List1.SelectionMode = SelectionMode.MultiExtended
        cusParty.List2.SelectionMode = SelectionMode.MultiExtended
        cusParty.List3.SelectionMode = SelectionMode.MultiExtended
        cusParty.List2.Visible = True
        cusParty.List3.Visible = True
        cusParty.List4.Visible = True
        ' Label2, Text1 and Check1 are repurposed here: Text1 takes the sale series prefix, and
        ' Check1 takes the single-bill-per-date choice for transferout to sale.
        cusParty.Label2.Text = "Sale Series For Transferout->Sale"
        cusParty.Label2.Visible = True
        cusParty.Text1.Visible = True
        cusParty.Check1.Text = "Single Bill Date-Wise For Transferout->Sale"
        cusParty.Check1.Visible = True
        cusParty.ShowDialog()

        ' Cancelling ends the run before anything has been written to the receiving side apart
        ' from the connection setup.
        If Val(cusParty.lblStat.Text) = 2 Then Exit Sub

        PurToTin = 0
        PurNeTin = 0
        If cusParty.List1.Items.Count = 0 Then Exit Sub
        rsCheck1 = New ADODB.Recordset

        'check for sale by taxplan
        If cusParty.List2.GetSelected(0) = True Then
            SaleByTax = 1
            ' Each of the first six conversions also clears AdjustEnable. As a result, Adjustvalue
            ' rows are not carried over when a taxplan-based or sale/transferout conversion is
            ' chosen.
            AdjustEnable = False
        Else
            SaleByTax = 0
        End If
        'check for transferout by taxplan
        If cusParty.List2.GetSelected(1) = True Then
            ToutByTax = 1
            AdjustEnable = False
        Else
            ToutByTax = 0
        End If
        'check for purchase by taxplan
        If cusParty.List2.GetSelected(2) = True Then
            PurByTax = 1
            AdjustEnable = False
        Else
            PurByTax = 0
        End If
        'check for transferin by taxplan
        If cusParty.List2.GetSelected(3) = True Then
            TinByTax = 1
            AdjustEnable = False
        Else
            TinByTax = 0
        End If
        'check for sale to transferout
        If cusParty.List2.GetSelected(4) = True Then
            SaleToTout = 1
            AdjustEnable = False
        Else
            SaleToTout = 0
        End If
        'check for transferout to sale
        If cusParty.List2.GetSelected(5) = True Then
            ToutToSale = 1
            AdjustEnable = False
        Else
            ToutToSale = 0
        End If
        'check for purchase order to purchase
        If cusParty.List2.GetSelected(6) = True Then
            PoToPurchase = 1
        Else
            PoToPurchase = 0
        End If
        'check for purchase to transferin
        If cusParty.List2.GetSelected(7) = True Then
            PurToTransferIn = 1
        Else
            PurToTransferIn = 0
        End If
        'check for transferin to purchase
        If cusParty.List2.GetSelected(8) = True Then
            TinToPurchase = 1
        Else
            TinToPurchase = 0
        End If
        'check for transferout to transferin
        If cusParty.List2.GetSelected(9) = True Then
            ToutToTin = 1
        Else
            ToutToTin = 0
        End If
        'check for sale to transferin
        If cusParty.List2.GetSelected(10) = True Then
            SaleToTin = 1
            ' Sale to transferin sets PurNeTin, and sale to purchase sets PurToTin. When serial
            ' renumbering is off, either one later triggers the prompt for a source SALE series
            ' used as a filter (IS_Newtext).
            PurNeTin = 1
        Else
            SaleToTin = 0
            PurNeTin = 0
        End If
        'check for transferin to sale
        If cusParty.List2.GetSelected(11) = True Then
            TinToSale = 1
        Else
            TinToSale = 0
        End If
        'check for sale to purchase
        If cusParty.List2.GetSelected(12) = True Then
            SaleToPur = 1
            PurToTin = 1
        Else
            SaleToPur = 0
            PurToTin = 0
        End If
        'check for purchase to sale
        If cusParty.List2.GetSelected(13) = True Then
            PurToSale = 1
        Else
            PurToSale = 0
        End If
        'check for purchase to transferout
        If cusParty.List2.GetSelected(14) = True Then
            PurToTout = 1
        Else
            PurToTout = 0
        End If
        'check for transferin to purchase by master taxplan
        If cusParty.List2.GetSelected(15) = True Then
            TinToPurByMTax = 1
        Else
            TinToPurByMTax = 0
        End If
        'check for transferout to sale by master taxplan
        If cusParty.List2.GetSelected(16) = True Then
            ToutToSaleByMTax = 1
        Else
            ToutToSaleByMTax = 0
        End If

        ' Positions 17 to 23 are read only when the salesman options were added. Otherwise those
        ' flags are set to zero, because the list items do not exist.
        If Pty_EnAble > 0 Then
            'check for Sale By Salesman
            If cusParty.List2.GetSelected(17) = True Then
                SaleBySalesman = 1
            Else
                SaleBySalesman = 0
            End If
            'check for Tout By Salesman
            If cusParty.List2.GetSelected(18) = True Then
                ToutBySalesman = 1
            Else
                ToutBySalesman = 0
            End If
            'check for Money By Salesman
            If cusParty.List2.GetSelected(19) = True Then
                MoneyBySalesman = 1
            Else
                MoneyBySalesman = 0
            End If
            'check for Purchase order By Salesman
            If cusParty.List2.GetSelected(20) = True Then
                PoBySalesman = 1
            Else
                PoBySalesman = 0
            End If
            'check for Order-in By Salesman
            If cusParty.List2.GetSelected(21) = True Then
                OrderInBySalesman = 1
            Else
                OrderInBySalesman = 0
            End If
            'check for Money-Create New If Exist
            If cusParty.List2.GetSelected(22) = True Then
                MoneyNewIfExist = 1
            Else
                MoneyNewIfExist = 0
            End If
            'check for Credit-Create New If Exist
            If cusParty.List2.GetSelected(23) = True Then
                CreditNewIfExist = 1
            Else
                CreditNewIfExist = 0
            End If
        Else
            SaleBySalesman = 0
            ToutBySalesman = 0
            MoneyBySalesman = 0
            PoBySalesman = 0
            OrderInBySalesman = 0
            MoneyNewIfExist = 0
        End If

        ' Single-bill-per-date needs Check1 together with a transferout-to-sale option. The value
        ' passed on is the one set by the second test, which checks the master-taxplan option.
        If cusParty.Check1.Checked And Val(ToutToSale) > 0 Then
            SingleBillDt = 1
        Else
            SingleBillDt = 0
        End If
        If cusParty.Check1.Checked And Val(ToutToSaleByMTax) > 0 Then
            SingleBillDt = 1
        Else
            SingleBillDt = 0
        End If

        ' SelectParty becomes 5 when any tax plan is picked. Head_Accs is then built as a SQL list
        ' of quoted names: every plan when none is picked, otherwise only the picked ones.
        ' Apostrophes are doubled, so O'Neil Tax becomes 'O''Neil Tax'.
        SelectParty = 0
        For entd = 0 To cusParty.List3.Items.Count - 1
            If cusParty.List3.GetSelected(entd) = True Then
                SelectParty = 5
                Exit For
            End If
        Next entd
        For entd = 0 To cusParty.List3.Items.Count - 1
            If SelectParty = 0 Or cusParty.List3.GetSelected(entd) = True Then
                If Head_Accs = "" Then
                    Head_Accs = "'" & Replace(cusParty.List3.Items(entd).ToString, "'", "''") & "'"
                Else
                    Head_Accs = Head_Accs & "," & "'" & Replace(cusParty.List3.Items(entd).ToString, "'", "''") & "'"
                End If
            End If
        Next entd

        ' rtTinSupporter becomes 1 when at least one tax plan was picked by hand, and it is handed
        ' to the conversion routines. This pass also appends the picked names to Head_Accs once
        ' more.
        rtTinSupporter = 0
        For entd = 0 To cusParty.List3.Items.Count - 1
            If cusParty.List3.GetSelected(entd) = True Then
                rtTinSupporter = 1
                If Head_Accs = "" Then
                    Head_Accs = "'" & Replace(cusParty.List3.Items(entd).ToString, "'", "''") & "'"
                Else
                    Head_Accs = Head_Accs & "," & "'" & Replace(cusParty.List3.Items(entd).ToString, "'", "''") & "'"
                End If
            End If
        Next entd

        'Checking Tax Plan Name
        AccGroup = Split(Head_Accs, ",")
        For AccIdx = LBound(AccGroup) To UBound(AccGroup)
            AccFields = "select * from Taxplan Where  Taxname = " & AccGroup(AccIdx) & ""
            ' A plan is copied only when no row with that name exists on the receiving side. In
            ' that case every source row of the plan is added, after its tax account party and
            ' that party's account group are made present.
            rsTax.Open(AccFields, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
            If rsTax.RecordCount = 0 Then
                AccFields1 = "select * from Taxplan Where  Taxname = " & AccGroup(AccIdx) & ""
                rsTax1.Open(AccFields1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If rsTax1.RecordCount > 0 Then
                    Do While Not rsTax1.EOF
                        rs_cn = New Recordset
                        rs_cn1 = New Recordset
                        rs1a = New Recordset
                        rs2a = New Recordset
                        StrLenGroupName = "select * from party where pcode =" & rsTax1.Fields("account").Value & ""
                        rs_cn.Open(StrLenGroupName, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        StrLenGroupName1 = "select * from party where pcode =" & rsTax1.Fields("account").Value & ""
                        rs_cn1.Open(StrLenGroupName1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

                        ' Party rows are copied by field position, so both party tables must list
                        ' their columns in the same order. A party that is missing by pcode is
                        ' copied with its source pcode kept.
                        If rs_cn.RecordCount = 0 Then
                            rs_cn1.MoveFirst()
                            rs_cn.AddNew()
                            For J = 0 To rs_cn1.Fields.Count - 1
                                rs_cn.Fields(J).Value = rs_cn1.Fields(J).Value
                            Next
                            ' The party's account group is looked up by accounttype on both sides.
                            ' A missing group is copied as it is. A group with the same number but
                            ' a different groupname is added as a new row numbered by
                            ' SK_NewMultiIntSNo.
                            StrGrp1 = "select * from groupaccount where groupaccno=" & rs_cn1.Fields("accounttype").Value & ""
                            rs1a.Open(StrGrp1, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                            StrGrp2 = "select * from groupaccount where groupaccno=" & rs_cn1.Fields("accounttype").Value & ""
                            rs2a.Open(StrGrp2, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                            If rs1a.RecordCount = 0 Then
                                ' MoveFirst places the source group row as current before its
                                ' fields are read by position.
                                rs2a.MoveFirst()
                                rs1a.AddNew()
                                For J = 0 To rs2a.Fields.Count - 1
                                    rs1a.Fields(J).Value = rs2a.Fields(J).Value
                                Next
                                rs1a.Update()
                            Else
                                If rs2a.Fields("groupname").Value <> rs1a.Fields("groupname").Value Then
                                    rs2a.MoveFirst()
                                    rs1a.AddNew()
                                    rs1a.Fields("groupaccno").Value = SK_NewMultiIntSNo("groupaccno", "groupaccount", cnp, Nothing, "")
                                    rs_cn1.Fields("accounttype").Value = rs1a.Fields("groupaccno").Value
                                    For J = 0 To rs2a.Fields.Count - 1
                                        rs1a.Fields(J).Value = rs2a.Fields(J).Value
                                    Next
                                    rs1a.Update()
                                End If
                            End If
                            If rs1a IsNot Nothing Then
                                rs1a.Close()
                            End If
                            If rs2a IsNot Nothing Then
                                rs2a.Close()
                            End If
                            ' The party row is written only after its group has been handled, so
                            ' the group row exists by the time the party pointing to it is saved.
                            rs_cn.Update()
                        Else
                            ' The pcode exists but the name differs. A new party row is added, and
                            ' its account group goes through the same missing-or-renamed checks as
                            ' in the branch above.
                            If rs_cn1.Fields("pname").Value <> rs_cn.Fields("pname").Value Then
                                'Party Name is not Equal-->Create new  and check for groupaccount
                                rs_cn1.MoveFirst()
                                rs_cn.AddNew()
                                rs_cn.Fields("pcode").Value = SK_NewMultiIntSNo("pcode", "party", cnp, Nothing, "")
                                For J = 0 To rs_cn1.Fields.Count - 1
                                    rs_cn.Fields(J).Value = rs_cn1.Fields(J).Value
                                Next
                                StrGrp3 = "select * from groupaccount where groupaccno=" & rs_cn1.Fields("accounttype").Value & ""
                                rs1a.Open(StrGrp3, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                                StrGrp4 = "select * from groupaccount where groupaccno=" & rs_cn1.Fields("accounttype").Value & ""
                                rs2a.Open(StrGrp4, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                                If rs1a.RecordCount = 0 Then
                                    rs2a.MoveFirst()
                                    rs1a.AddNew()
                                    For J = 0 To rs2a.Fields.Count - 1
                                        rs1a.Fields(J).Value = rs2a.Fields(J).Value
                                    Next
                                    rs1a.Update()
                                Else
                                    If rs2a.Fields("groupname").Value <> rs1a.Fields("groupname").Value Then
                                        rs2a.MoveFirst()
                                        rs1a.AddNew()
                                        rs1a.Fields("groupaccno").Value = SK_NewMultiIntSNo("groupaccno", "groupaccount", cnp, Nothing, "")
                                        rs_cn1.Fields("accounttype").Value = rs1a.Fields("groupaccno").Value
                                        For J = 0 To rs2a.Fields.Count - 1
                                            rs1a.Fields(J).Value = rs2a.Fields(J).Value
                                        Next
                                        rs1a.Update()
                                    End If
                                End If
                                If rs1a IsNot Nothing Then
                                    rs1a.Close()
                                End If
                                If rs2a IsNot Nothing Then
                                    rs2a.Close()
                                End If
                                rs_cn.Update()
                            End If
                        End If

                        ' Both party recordsets are closed so they can be recreated and reopened
                        ' for the next tax-plan row.
                        If rs_cn IsNot Nothing Then
                            rs_cn.Close()
                        End If
                        If rs_cn1 IsNot Nothing Then
                            rs_cn1.Close()
                        End If

                        ' The new tax plan row gets a fresh Sno from SK_NewMultiIntSNo. The other
                        ' columns are copied by name, and account keeps the source pcode.
                        rsTax.AddNew()
                        rsTax.Fields("Sno").Value = SK_NewMultiIntSNo("Sno", "Taxplan", cnp, Nothing, "")
                        rsTax.Fields("taxname").Value = rsTax1.Fields("taxname").Value
                        rsTax.Fields("applicablefor").Value = rsTax1.Fields("applicablefor").Value
                        rsTax.Fields("account").Value = rsTax1.Fields("account").Value
                        rsTax.Fields("percent").Value = rsTax1.Fields("percent").Value
                        rsTax.Fields("taxsur").Value = rsTax1.Fields("taxsur").Value
                        rsTax.Fields("afterbefore").Value = rsTax1.Fields("afterbefore").Value
                        rsTax.Fields("orderby").Value = rsTax1.Fields("orderby").Value
                        rsTax.Fields("printname").Value = rsTax1.Fields("printname").Value
                        rsTax.Fields("taxplanaccount").Value = rsTax1.Fields("taxplanaccount").Value
                        rsTax.Fields("reimbursable").Value = rsTax1.Fields("reimbursable").Value
                        rsTax.Fields("TaxOnRate").Value = rsTax1.Fields("TaxOnRate").Value
                        rsTax.Fields("TaxOnFree").Value = rsTax1.Fields("TaxOnFree").Value
                        rsTax.Fields("CalculateOn").Value = rsTax1.Fields("CalculateOn").Value
                        rsTax.Fields("InclusiveInMrp").Value = rsTax1.Fields("InclusiveInMrp").Value
                        rsTax.Fields("InclusiveInSaleRate").Value = rsTax1.Fields("InclusiveInSaleRate").Value
                        rsTax.Fields("LessPerOnAmt").Value = rsTax1.Fields("LessPerOnAmt").Value
                        rsTax.Fields("ExciseOnMrp").Value = rsTax1.Fields("ExciseOnMrp").Value
                        rsTax.Fields("MrpExcisePer").Value = rsTax1.Fields("MrpExcisePer").Value
                        rsTax.Update()
                        rsTax1.MoveNext()
                    Loop
                End If
                If rsTax1 IsNot Nothing Then
                    rsTax1.Close()
                End If
            End If
            ' rsTax and rsTax1 are reused for every plan name, so they are closed at the end of
            ' each pass. Reopening an open Recordset would raise an error, and the handler would
            ' then skip that query.
            If rsTax IsNot Nothing Then
                rsTax.Close()
            End If
        Next AccIdx

        ' The salesman filter is built only for sale, transferout, money or purchase order by
        ' salesman. Order-in by salesman receives mnyPID only when one of those is also chosen.
        If Val(SaleBySalesman) + Val(ToutBySalesman) + Val(MoneyBySalesman) + Val(PoBySalesman) > 0 Then
            slType = "0"
            For entd = 0 To cusParty.List4.Items.Count - 1
                If cusParty.List4.GetSelected(entd) = True Then
                    slType = 5
                    Exit For
                End If
            Next entd

            ' When no List4 line is selected, every line is taken, including the option texts.
            ' Those texts match no party name, so they add nothing to the lookup.
            For entd = 0 To cusParty.List4.Items.Count - 1
                If slType = 0 Or cusParty.List4.GetSelected(entd) = True Then
                    If mnyP_Accs = "" Then
                        mnyP_Accs = "'" & Replace(cusParty.List4.Items(entd).ToString, "'", "''") & "'"
                    Else
                        mnyP_Accs = mnyP_Accs & "," & "'" & Replace(cusParty.List4.Items(entd).ToString, "'", "''") & "'"
                    End If
                End If
            Next entd

            If mnyP_Accs.Trim <> "" Then
                If rs IsNot Nothing Then
                    If rs.State = 1 Then rs.Close()
                End If
                rs = New Recordset
                ' The selected names are turned into source pcodes. mnyPID becomes a comma list
                ' such as "12,40", and a null or blank pcode is entered as 0.
                SqlParty = "Select * From Party Where Pname In (" & mnyP_Accs & ")"
                rs.Open(SqlParty, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                MaxRcd11 = rs.RecordCount
                If MaxRcd11 > 0 Then
                    Do While Not rs.EOF
                        If Not IsDBNull(rs.Fields("Pcode").Value) Then
                            If rs.Fields("Pcode").Value.ToString <> "" Then
                                mnyA = rs.Fields("Pcode").Value
                            Else
                                mnyA = 0
                            End If
                        Else
                            mnyA = 0
                        End If
                        If mnyPID = "" Then
                            mnyPID = Val(mnyA)
                        Else
                            mnyPID = mnyPID & "," & Val(mnyA)
                        End If
                        rs.MoveNext()
                    Loop
                End If
                If rs IsNot Nothing Then
                    rs.Close()
                End If
            End If
        End If

        ' Each option flag becomes 5 when its exact text is selected in List4; the scan stops at
        ' that match. If there is no match, the flag stays 0.
        For entd = 0 To cusParty.List4.Items.Count - 1
            If cusParty.List4.GetSelected(entd) = True And cusParty.List4.Items(entd).ToString = "CREATE NEW SNO FOR SALE/T. OUT" Then
                Sal_ToutReNew = 5
                Exit For
            Else
                Sal_ToutReNew = 0
            End If
        Next
        For entd = 0 To cusParty.List4.Items.Count - 1
            If cusParty.List4.GetSelected(entd) = True And cusParty.List4.Items(entd).ToString = "TAX MAPPER REQUIRED" Then
                SlPr_TaxRef = 5
                Exit For
            Else
                SlPr_TaxRef = 0
            End If
        Next
        For entd = 0 To cusParty.List4.Items.Count - 1
            If cusParty.List4.GetSelected(entd) = True And cusParty.List4.Items(entd).ToString = "IMPORT SALE/T.OUT BY SELECTED BILL NO." Then
                BySelectedBill = 5
                Exit For
            Else
                BySelectedBill = 0
            End If
        Next
        For entd = 0 To cusParty.List4.Items.Count - 1
            If cusParty.List4.GetSelected(entd) = True And cusParty.List4.Items(entd).ToString = "CREATE NEW SNO FOR PURCHASE/T. IN" Then
                NewSernoForTin = 5
                Exit For
            Else
                NewSernoForTin = 0
            End If
        Next
        For entd = 0 To cusParty.List4.Items.Count - 1
            ' Removing discounts and choosing parties apply only together with transferout to sale
            ' by master taxplan. Picking either one alone leaves its flag at 0.
            If cusParty.List4.GetSelected(entd) = True And cusParty.List4.Items(entd).ToString = "REMOVE DISC FOR T.OUT TO SALE BY M.TAXPLAN" And ToutToSaleByMTax > 0 Then
                RemoveDiscByTax = 5
                Exit For
            Else
                RemoveDiscByTax = 0
            End If
        Next
        For entd = 0 To cusParty.List4.Items.Count - 1
            If cusParty.List4.GetSelected(entd) = True And cusParty.List4.Items(entd).ToString = "PARTY SELECTION FOR T.OUT TO SALE BY M.TAXPLAN" And ToutToSaleByMTax > 0 Then
                PartySelectionForSale = 5
                Exit For
            Else
                PartySelectionForSale = 0
            End If
        Next
        ' slType is reused here. It becomes 5 if at least one document type in List1 is selected,
        ' and the run stops otherwise.
        slType = "0"

        For entd = 0 To cusParty.List1.Items.Count - 1
            If cusParty.List1.GetSelected(entd) = True Then
                slType = 5
                Exit For
            End If
        Next entd

        ' LblTx is the trimmed sale series prefix typed into Text1, or empty if nothing was typed.
        If cusParty.Text1.Text.ToString.Trim <> "" Then
            LblTx = cusParty.Text1.Text.ToString.Trim
        Else
            LblTx = ""
        End If
        If slType = 0 Then Exit Sub

        ' A separate cusParty instance serves the follow-up pick lists. This keeps the selections
        ' on the default instance intact for the import loop at the end.
        frmList = New cusParty
        seslBY = False

        ' For transferout to sale, this block lists the gaps in the existing receiving-side sale
        ' numbering for the chosen prefix, so the user can pick bills to fill them.
        If Val(ToutToSale) > 0 Then
            'Fetch Last Bill No From Access
            TmpStr1 = "Select Max(Val(Mno)) As Mno From [Money]"
            If rs IsNot Nothing Then
                If rs.State = 1 Then rs.Close()
            End If
            rs = New Recordset
            rs.Open(TmpStr1, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Not IsDBNull(rs.Fields("Mno").Value) Then
                If rs.Fields("Mno").Value.ToString <> "" Then
                    TmpVrP = rs.Fields("Mno").Value
                Else
                    TmpVrP = 0
                End If
            Else
                TmpVrP = 0
            End If
            If rs IsNot Nothing Then
                rs.Close()
            End If
            LastMoVr = Val(TmpVrP)
            'Fill Bill List
            frmList.List2.Items.Clear()
            frmList.List3.Items.Clear()
            frmList.List4.Items.Clear()
            ' The prefix becomes a LIKE pattern, and MaxLng becomes the position right after it so
            ' Mid strips the prefix before Val. With LblTx = "SB", the pattern is 'SB%', Mid
            ' starts at 3, and SB105 reads as 105. An empty prefix gives '%' with Mid from
            ' position 1.
            Strpb = Replace(LblTx.Trim, "'", "''") & "%"
            MaxLng = LblTx.Trim.Length
            MaxLng = MaxLng + 1

            ' Inside this block ToutToSale is always positive, so the second test decides and
            ' TmpTable is Sale.
            If Val(SaleToTout) > 0 Then
                TmpTable = "Transferout"
            End If
            If Val(ToutToSale) > 0 Then
                TmpTable = "Sale"
            End If

            ' Finds the lowest and highest numeric suffix among receiving-side sale numbers with
            ' that prefix. Null results, meaning no match, become 0.
            StrAccountID1 = "Select Min(Val(Mid(Invno," & MaxLng & "))) as sv,Max(Val(Mid(Invno," & MaxLng & "))) as sv1 From " & TmpTable & " Where Invno Like '" & Strpb & "'"
            rs.Open(StrAccountID1, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If Not IsDBNull(rs.Fields(0).Value) Then
                If rs.Fields(0).Value.ToString <> "" Then
                    TmpImptoutDt = rs.Fields(0).Value
                Else
                    TmpImptoutDt = 0
                End If
            Else
                TmpImptoutDt = 0
            End If
            If Not IsDBNull(rs.Fields(1).Value) Then
                If rs.Fields(1).Value.ToString <> "" Then
                    ImpMainDtRs = rs.Fields(1).Value
                Else
                    ImpMainDtRs = 0
                End If
            Else
                ImpMainDtRs = 0
            End If
            If rs IsNot Nothing Then
                rs.Close()
            End If

            ' Each number from lowest+1 to highest is probed. A missing number goes into List2
            ' with a blank date in List3, and when an existing bill is met, the pending blanks
            ' take its date. For example, bills SB100, SB101, SB104 and SB105 yield SB102 and
            ' SB103, both dated like SB104.
            TmpImptoutDt = Val(TmpImptoutDt) + 1
            For entd = Val(TmpImptoutDt) To Val(ImpMainDtRs)
                NewRs = LblTx & entd
                strTOut = "Select * From " & TmpTable & " Where Invno = '" & Replace(NewRs, "'", "''") & "'"
                If rs IsNot Nothing Then
                    If rs.State = 1 Then rs.Close()
                End If
                rs = New Recordset
                rs.Open(strTOut, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                ' A static cursor makes RecordCount exact, so 0 reliably means that bill number
                ' does not exist.
                ImpSno = rs.RecordCount
                If ImpSno = 0 Then
                    frmList.List2.Items.Add(NewRs)
                    frmList.List3.Items.Add(" ")
                    TmpRs = 5
                Else
                    For mx_bl = 0 To frmList.List3.Items.Count - 1
                        Tmp_Text = frmList.List3.Items(mx_bl)
                        If Tmp_Text.ToString.Trim = "" Then
                            frmList.List3.Items(mx_bl) = Format(rs.Fields("Invdate").Value, "dd/MM/yyyy")
                        End If
                    Next mx_bl
                End If
                If rs IsNot Nothing Then
                    rs.Close()
                End If
            Next
            frmList.List1.Visible = False
            ' List1 is hidden, so List2 moves into its place and only the gap list stays visible.
            ' Text1 is reused for the per-date/per-bill limit.
            frmList.List2.Left = frmList.List1.Left
            frmList.List3.Visible = False
            frmList.List4.Visible = False
            frmList.Text1.Visible = False
            frmList.Label2.Visible = False
            frmList.Check1.Visible = False
            frmList.Text1.Text = ""
            If Val(ToutToSale) > 0 Then
                frmList.Label2.Text = "Max Amount of Per Date/Bill"
                frmList.Label2.Visible = True
                frmList.Text1.Visible = True
            End If
            frmList.ShowDialog()
            If Val(frmList.lblStat.Text) = 2 Then Exit Sub
            FSlsh_Dt = 0
            Tmp_id = 0
            Max_Sno = ""
            Fslsh = ""
            ' The picked gap numbers and their dates are joined with '$' in matching order, for
            ' example "SB102$SB103" alongside the two dates. FSlsh_Dt set to 5 marks that at least
            ' one gap was picked.
            For entd = 0 To frmList.List2.Items.Count - 1
                If frmList.List2.GetSelected(entd) = True Then
                    If FsIds = "" Then
                        FsIds = frmList.List2.Items(entd)
                    Else
                        FsIds = FsIds & "$" & frmList.List2.Items(entd)
                    End If
                    If Fslsh = "" Then
                        Fslsh = frmList.List3.Items(entd)
                    Else
                        Fslsh = Fslsh & "$" & frmList.List3.Items(entd)
                    End If
                    FSlsh_Dt = 5
                End If
            Next
            SlBYtextBL_Dt = 0
            SlBYtextBL_Mt = 0
            ' The limit is typed as two numbers separated by '/'. For example, "3/50000" gives
            ' SlBYtextBL_Dt 3 and SlBYtextBL_Mt 50000. Without a '/', reading SlBnTxt(1) fails and
            ' the handler leaves the second value at 0.
            If frmList.Text1.Text.ToString.Trim <> "" Then
                SlBnTxt = Split(frmList.Text1.Text.ToString.Trim, "/")
                SlBYtextBL_Dt = Val(SlBnTxt(0))
                SlBYtextBL_Mt = Val(SlBnTxt(1))
                seslBY = True
            End If
            ' seslBY ends up True only when the two limit values add up to more than zero.
            If Val(SlBYtextBL_Dt) + Val(SlBYtextBL_Mt) > 0 Then
                seslBY = True
            Else
                seslBY = False
            End If
        End If

        If Val(SaleToTout) > 0 Then
            ' The start number for new transferouts is passed on as FrmAmrNo to the conversion
            ' routines. A cancelled InputBox returns an empty string.
            FrmAmrNo = InputBox("Please Enter Tout Start No: ", "SALE TO TRANSFEROUT", "")
        End If

        If Val(ToutToSale) > 0 Then
            Mno = InputBox("Please Enter Sale Start No: ", "TRANSFEROUT TO SALE", "")
        End If

        ' Transferout to sale by master taxplan always runs with serial renumbering, so the series
        ' prompt below is shown for it.
        If ToutToSaleByMTax = 1 Then
            Sal_ToutReNew = 5
        End If

        'Re-New All Serial Number
        If Val(Sal_ToutReNew) > 0 And Val(PurToSale) = 0 Then
            rsBs = New Recordset
            frmList.List2.Items.Clear()
            NM_1 = ""
            NM_2 = ""
            strBSL1 = "select * from BillSeries Where  BillType = 'SALE'"
            rsBs.Open(strBSL1, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rsBs.RecordCount > 0 Then
                NM_1 = "NoSelection"
                NM_2 = "NoSelection"
                Do While Not rsBs.EOF
                    frmList.List2.Items.Add(rsBs.Fields("SeriesName").Value)
                    ' Each listed series is looked up by name and type and inserted with a new
                    ' SerialNo if absent. The three prompts below repeat this pattern, but list
                    ' their series from the source file.
                    StrGL1 = "select * from BillSeries Where  BillType = 'SALE' and SeriesName = '" & Replace(rsBs.Fields("SeriesName").Value & "", "'", "''") & "'"
                    rsSeries.Open(StrGL1, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If rsSeries.RecordCount = 0 Then
                        rsSeries.AddNew()
                        rsSeries.Fields("SerialNo").Value = SK_NewMultiIntSNo("SerialNo", "BillSeries", cnp, Nothing, "")
                        rsSeries.Fields("SeriesName").Value = rsBs.Fields("SeriesName").Value
                        rsSeries.Fields("BillType").Value = rsBs.Fields("BillType").Value
                        rsSeries.Fields("SeriesSize").Value = rsBs.Fields("SeriesSize").Value
                        rsSeries.Fields("InvoiceType").Value = rsBs.Fields("InvoiceType").Value
                        rsSeries.Fields("PrintRecordName").Value = rsBs.Fields("PrintRecordName").Value
                        rsSeries.Fields("PrintRecordNameWin").Value = rsBs.Fields("PrintRecordNameWin").Value
                        rsSeries.Update()
                    End If
                    If rsSeries IsNot Nothing Then
                        rsSeries.Close()
                    End If
                    rsBs.MoveNext()
                Loop
                If rsBs IsNot Nothing Then
                    rsBs.Close()
                End If

                frmList.Label1.Text = "Please Select Series Name"
                frmList.List1.Visible = False
                frmList.List2.Left = frmList.List1.Left
                frmList.List2.Visible = True
                frmList.List3.Visible = False
                frmList.List4.Visible = False
                frmList.List2.SelectionMode = SelectionMode.One
                ' The first series is preselected, so pressing OK without choosing returns it.
                frmList.List2.SetSelected(0, True)
                frmList.ShowDialog()
                If Val(frmList.lblStat.Text) = 2 Then Exit Sub
                For entd = 0 To frmList.List2.Items.Count - 1
                    If frmList.List2.GetSelected(entd) = True Then
                        NM_1 = frmList.List2.Items(entd)
                        NM_2 = frmList.List2.Items(entd)
                        Exit For
                    End If
                Next
                ' An empty prefix falls back to the chosen series name, which then reaches the
                ' master-taxplan and transferout-to-sale routines as LblTx.
                If LblTx = "" Then LblTx = NM_2
            Else
                NM_1 = ""
                NM_2 = ""
            End If
        End If
        If Val(Sal_ToutReNew) = 0 Then
            ' Without renumbering, sale to transferin or sale to purchase asks for a source SALE
            ' series. IS_Newtext carries that pick to those two routines.
            If Val(PurToTin) > 0 Or Val(PurNeTin) > 0 Then
                rsBs1 = New Recordset
                frmList.List2.Items.Clear()
                IS_Newtext = ""
                rsBs1.Open("select * from BillSeries Where  BillType = 'SALE'", con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
                If rsBs1.RecordCount > 0 Then
                    IS_Newtext = "NoSelection"
                    Do While Not rsBs1.EOF
                        frmList.List2.Items.Add(rsBs1.Fields("SeriesName").Value)
                        StrGL2 = "select * from BillSeries Where  BillType = 'SALE' and SeriesName = '" & Replace(rsBs1.Fields("SeriesName").Value & "", "'", "''") & "'"
                        rsSeries.Open(StrGL2, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                        If rsSeries.RecordCount = 0 Then
                            rsSeries.AddNew()
                            rsSeries.Fields("SerialNo").Value = SK_NewMultiIntSNo("SerialNo", "BillSeries", cnp, Nothing, "")
                            rsSeries.Fields("SeriesName").Value = rsBs1.Fields("SeriesName").Value
                            rsSeries.Fields("BillType").Value = rsBs1.Fields("BillType").Value
                            rsSeries.Fields("SeriesSize").Value = rsBs1.Fields("SeriesSize").Value
                            rsSeries.Fields("InvoiceType").Value = rsBs1.Fields("InvoiceType").Value
                            rsSeries.Fields("PrintRecordName").Value = rsBs1.Fields("PrintRecordName").Value
                            rsSeries.Fields("PrintRecordNameWin").Value = rsBs1.Fields("PrintRecordNameWin").Value
                            rsSeries.Update()
                        End If
                        If rsSeries IsNot Nothing Then
                            rsSeries.Close()
                        End If
                        rsBs1.MoveNext()
                    Loop
                    rsBs1.Close()

                    frmList.Label1.Text = "Please Select Series Name For Filter"
                    frmList.List1.Visible = False
                    frmList.List2.Left = frmList.List1.Left
                    frmList.List2.Visible = True
                    frmList.List3.Visible = False
                    frmList.List4.Visible = False
                    frmList.List2.SelectionMode = SelectionMode.One
                    frmList.List2.SetSelected(0, True)
                    frmList.ShowDialog()
                    If Val(frmList.lblStat.Text) = 2 Then Exit Sub
                    For entd = 0 To frmList.List2.Items.Count - 1
                        If frmList.List2.GetSelected(entd) = True Then
                            IS_Newtext = frmList.List2.Items(entd)
                            Exit For
                        End If
                    Next
                Else
                    IS_Newtext = ""
                End If
            End If
        End If

        'Series Selection Option For Next Option
        If Val(PurToTout) > 0 Then
            ' Purchase to transferout lists the source TOUT series, copies any missing ones to the
            ' receiving side, and stores the pick in NM_2.
            rsBs = New Recordset
            frmList.List2.Items.Clear()
            NM_2 = ""
            strBS = "select * from BillSeries Where  BillType = 'TOUT'"
            rsBs.Open(strBS, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rsBs.RecordCount > 0 Then
                NM_2 = "NoSelection"
                Do While Not rsBs.EOF
                    frmList.List2.Items.Add(rsBs.Fields("SeriesName").Value)
                    StrGL3 = "select * from BillSeries Where  BillType = 'TOUT' and SeriesName = '" & Replace(rsBs.Fields("SeriesName").Value & "", "'", "''") & "'"
                    rsSeries.Open(StrGL3, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If rsSeries.RecordCount = 0 Then
                        rsSeries.AddNew()
                        rsSeries.Fields("SerialNo").Value = SK_NewMultiIntSNo("SerialNo", "BillSeries", cnp, Nothing, "")
                        rsSeries.Fields("SeriesName").Value = rsBs.Fields("SeriesName").Value
                        rsSeries.Fields("BillType").Value = rsBs.Fields("BillType").Value
                        rsSeries.Fields("SeriesSize").Value = rsBs.Fields("SeriesSize").Value
                        rsSeries.Fields("InvoiceType").Value = rsBs.Fields("InvoiceType").Value
                        rsSeries.Fields("PrintRecordName").Value = rsBs.Fields("PrintRecordName").Value
                        rsSeries.Fields("PrintRecordNameWin").Value = rsBs.Fields("PrintRecordNameWin").Value
                        rsSeries.Update()
                    End If
                    If rsSeries IsNot Nothing Then
                        rsSeries.Close()
                    End If
                    rsBs.MoveNext()
                Loop
                If rsBs IsNot Nothing Then
                    rsBs.Close()
                End If

                frmList.Label1.Text = "Please Select Series Name"
                frmList.List1.Visible = False
                frmList.List2.Left = frmList.List1.Left
                frmList.List2.Visible = True
                frmList.List3.Visible = False
                frmList.List4.Visible = False
                frmList.List2.SelectionMode = SelectionMode.One
                frmList.List2.SetSelected(0, True)
                frmList.ShowDialog()
                If Val(CustomParty.lblStat.Text) = 2 Then Exit Sub
                For entd = 0 To frmList.List2.Items.Count - 1
                    If frmList.List2.GetSelected(entd) = True Then
                        NM_2 = frmList.List2.Items(entd)
                        Exit For
                    End If
                Next
            Else
                NM_2 = ""
            End If
        End If
        'Series Selection Option For Next Option
        If Val(PurToSale) > 0 Or Val(TinToSale) > 0 Then
            ' Purchase to sale and transferin to sale do the same with SALE series. NM_2 is
            ' cleared first, so this pick replaces the one above.
            rsBs = New Recordset
            frmList.List2.Items.Clear()
            NM_2 = ""
            strBS1 = "select * from BillSeries Where  BillType = 'SALE'"
            rsBs.Open(strBS1, con1, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If rsBs.RecordCount > 0 Then
                NM_2 = "NoSelection"
                Do While Not rsBs.EOF
                    frmList.List2.Items.Add(rsBs.Fields("SeriesName").Value)
                    StrGL4 = "select * from BillSeries Where  BillType = 'SALE' and SeriesName = '" & Replace(rsBs.Fields("SeriesName").Value & "", "'", "''") & "'"
                    rsSeries.Open(StrGL4, cnp, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockPessimistic)
                    If rsSeries.RecordCount = 0 Then
                        rsSeries.AddNew()
                        rsSeries.Fields("SerialNo").Value = SK_NewMultiIntSNo("SerialNo", "BillSeries", cnp, Nothing, "")
                        rsSeries.Fields("SeriesName").Value = rsBs.Fields("SeriesName").Value
                        rsSeries.Fields("BillType").Value = rsBs.Fields("BillType").Value
                        rsSeries.Fields("SeriesSize").Value = rsBs.Fields("SeriesSize").Value
                        rsSeries.Fields("InvoiceType").Value = rsBs.Fields("InvoiceType").Value
                        rsSeries.Fields("PrintRecordName").Value = rsBs.Fields("PrintRecordName").Value
                        rsSeries.Fields("PrintRecordNameWin").Value = rsBs.Fields("PrintRecordNameWin").Value
                        rsSeries.Update()
                    End If
                    If rsSeries IsNot Nothing Then
                        rsSeries.Close()
                    End If
                    rsBs.MoveNext()
                Loop
                If rsBs IsNot Nothing Then
                    rsBs.Close()
                End If

                frmList.Label1.Text = "Please Select Series Name"
                frmList.List1.Visible = False
                frmList.List2.Left = frmList.List1.Left
                frmList.List2.Visible = True
                frmList.List3.Visible = False
                frmList.List4.Visible = False
                frmList.List2.SelectionMode = SelectionMode.One
                frmList.List2.SetSelected(0, True)
                frmList.ShowDialog()
                If Val(frmList.lblStat.Text) = 2 Then Exit Sub
                For entd = 0 To frmList.List2.Items.Count - 1
                    If frmList.List2.GetSelected(entd) = True Then
                        NM_2 = frmList.List2.Items(entd)
                        Exit For
                    End If
                Next
            Else
                NM_2 = ""
            End If
        End If

        'Code For Adjust
        If AdjustEnable Then
            ' Sk_TablesSameField is computed once per table before the loop, and its result is
            ' handed to the import routines that copy Adjustvalue or Stock rows.
            AdjustStr = Sk_TablesSameField("Adjustvalue", "Adjustvalue", cnp, con1, "A")
        End If
        'Code For Stock
        StockSameField = Sk_TablesSameField("Stock", "Stock", cnp, con1, "QUANTITY")
        ' NoTUpk is passed into each import routine. If it is True after a routine returns, the
        ' whole run ends at once.
        NoTUpk = False
        ' Types are imported in List1 order, which follows the probe order above. TK_Imp is reset
        ' for each item, so a branch that makes no call shows no message.
        For entd = 0 To cusParty.List1.Items.Count - 1
            TK_Imp = 0
            If cusParty.List1.GetSelected(entd) = True Then
                ' Money, voucher and journal share one routine, which is told the type by name and
                ' receives the salesman filter and the create-new choice.
                If cusParty.List1.Items(entd).ToString = "MONEY" Or cusParty.List1.Items(entd).ToString = "VOUCHER" Or cusParty.List1.Items(entd).ToString = "JOURNAL" Then
                    TK_Imp = Sk_ImportMVJ(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, mnyPID, MoneyBySalesman, MoneyNewIfExist, NoTUpk)

                ElseIf cusParty.List1.Items(entd).ToString = "PURCHASE" Then
                    ' For PURCHASE, the first chosen conversion wins, in this order: to
                    ' transferin, to sale, to transferout, then new serial numbers, otherwise a
                    ' plain copy. Picking both purchase to sale and purchase to transferout runs
                    ' only purchase to sale.
                    If Val(PurToTransferIn) > 0 Then
                        TK_Imp = Sk_ImportPURToTIN(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, PurrtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk)
                    ElseIf Val(PurToSale) > 0 Then
                        TK_Imp = JK_ImportPURToSale(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, rtTinSupporter, Head_Accs, NM_2, FrmAmrNo, NoTUpk, SlPr_TaxRef)
                    ElseIf Val(PurToTout) > 0 Then
                        TK_Imp = JK_ImportPurTotout(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, rtTinSupporter, Head_Accs, NM_2, FrmAmrNo, NoTUpk, SlPr_TaxRef)
                    ElseIf NewSernoForTin = 5 Then
                        'Create New Serial No
                        TK_Imp = JK_ImportPurTinNEW(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, PurrtnEnable, PurByTax, Head_Accs, NoTUpk)
                    Else
                        TK_Imp = Sk_ImportPurTin(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, PurrtnEnable, PurByTax, Head_Accs, NoTUpk)
                    End If

                ElseIf cusParty.List1.Items(entd).ToString = "TRANSFERIN" Then
                    ' TRANSFERIN follows the same precedence: to purchase, to sale, by master
                    ' taxplan, otherwise a plain copy through the purchase/transferin routine.
                    If Val(TinToPurchase) > 0 Then
                        TK_Imp = Sk_ImportTINTOPUR(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, tinrtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk)
                    ElseIf Val(TinToSale) > 0 Then
                        TK_Imp = JK_ImportTINToSale(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, tinrtnEnable, rtTinSupporter, Head_Accs, NM_2, FrmAmrNo, NoTUpk, SlPr_TaxRef)
                    ElseIf Val(TinToPurByMTax) > 0 Then
                        TK_Imp = Sk_ImportPurTinByMasterTax(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, tinrtnEnable, TinByTax, Head_Accs, NoTUpk)
                    Else
                        TK_Imp = Sk_ImportPurTin(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, tinrtnEnable, TinByTax, Head_Accs, NoTUpk)
                    End If

                ElseIf cusParty.List1.Items(entd).ToString = "CHALLAN" Then
                    ' CHALLAN reuses the purchase/transferin routine with adjustments, returns and
                    ' taxplan filtering all switched off.
                    TK_Imp = Sk_ImportPurTin(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, False, AdjustStr, StockSameField, False, 0, Head_Accs, NoTUpk)

                ElseIf cusParty.List1.Items(entd).ToString = "SALE" And Val(Sal_ToutReNew) = 0 Then
                    If SaleToTin = 1 Then
                        TK_Imp = JK_ImportSALEToTIN(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk, IS_Newtext, SlPr_TaxRef)
                    ElseIf SaleToPur = 1 Then
                        TK_Imp = JK_ImportSALEToPUR(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk, IS_Newtext, SlPr_TaxRef)
                    ElseIf SaleToTout > 0 Then
                        TK_Imp = Sk_ImportSaleToTout(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, rtTinSupporter, Head_Accs, FrmAmrNo, mnyPID, SaleBySalesman, NoTUpk)
                    Else
                        If BySelectedBill = 0 Then
                            TK_Imp = Sk_ImportSaleTout(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, SaleByTax, Head_Accs, mnyPID, SaleBySalesman, NoTUpk)
                        End If
                        If BySelectedBill = 5 Then
                            TK_Imp = JK_ImportSaleBySelectedSno(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, SaleByTax, Head_Accs, mnyPID, SaleBySalesman, NoTUpk)
                        End If
                    End If

                ElseIf cusParty.List1.Items(entd).ToString = "SALE" And Val(Sal_ToutReNew) = 5 Then
                    If SaleToTin = 1 Then
                        TK_Imp = JK_ImportSALEToTIN(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk, Nothing, SlPr_TaxRef)
                    ElseIf SaleToPur = 1 Then
                        TK_Imp = JK_ImportSALEToPUR(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk, Nothing, SlPr_TaxRef)
                    ElseIf SaleToTout > 0 Then
                        TK_Imp = Sk_ImportSaleToTout(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, rtTinSupporter, Head_Accs, FrmAmrNo, mnyPID, SaleBySalesman, NoTUpk)
                    Else
                        If BySelectedBill = 0 Then
                            TK_Imp = JK_ImportSaleToutNEW(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, SaleByTax, Head_Accs, NM_1, mnyPID, SaleBySalesman, NoTUpk)
                        End If
                        If BySelectedBill = 5 Then
                            TK_Imp = JK_ImportSaleToutNewBySelectedSno(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, trtnEnable, SaleByTax, Head_Accs, NM_1, mnyPID, SaleBySalesman, NoTUpk)
                        End If
                    End If

                ElseIf cusParty.List1.Items(entd).ToString = "TRANSFEROUT" And Val(Sal_ToutReNew) = 0 Then
                    If ToutToTin = 1 Then
                        TK_Imp = Sk_ImportTOUTToTIN(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk, SlPr_TaxRef)
                    ElseIf Val(ToutToSaleByMTax) > 0 Then
                        If BySelectedBill = 0 Then
                            TK_Imp = JK_ImportSaleToutByMasterTax(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, (LblTx), FrmAmrNo, SingleBillDt, NoTUpk, SlPr_TaxRef, 0, RemoveDiscByTax, PartySelectionForSale)
                        End If
                        If BySelectedBill = 5 Then
                            TK_Imp = JK_ImportSaleToutByMasterTax(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, (LblTx), FrmAmrNo, SingleBillDt, NoTUpk, SlPr_TaxRef, 1, RemoveDiscByTax, PartySelectionForSale)
                        End If
                    ElseIf ToutToSale > 0 Then
                        TK_Imp = Sk_ImportToutToSale(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, LblTx, FrmAmrNo, SingleBillDt, FSlsh_Dt, FsIds, Fslsh, seslBY, SlBYtextBL_Dt, SlBYtextBL_Mt, mnyPID, ToutBySalesman, NoTUpk)
                    Else
                        If BySelectedBill = 0 Then
                            TK_Imp = Sk_ImportSaleTout(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, mnyPID, ToutBySalesman, NoTUpk)
                        End If
                        If BySelectedBill = 5 Then
                            TK_Imp = JK_ImportSaleBySelectedSno(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, mnyPID, ToutBySalesman, NoTUpk)
                        End If
                    End If

                ElseIf cusParty.List1.Items(entd).ToString = "TRANSFEROUT" And Val(Sal_ToutReNew) = 5 Then
                    If ToutToTin = 1 Then
                        TK_Imp = Sk_ImportTOUTToTIN(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, rtTinSupporter, Head_Accs, 0, NoTUpk, SlPr_TaxRef)
                    ElseIf Val(ToutToSaleByMTax) > 0 Then
                        If BySelectedBill = 0 Then
                            TK_Imp = JK_ImportSaleToutByMasterTax(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, (LblTx), FrmAmrNo, SingleBillDt, NoTUpk, SlPr_TaxRef, 0, RemoveDiscByTax, PartySelectionForSale)
                        End If
                        If BySelectedBill = 5 Then
                            TK_Imp = JK_ImportSaleToutByMasterTax(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, (LblTx), FrmAmrNo, SingleBillDt, NoTUpk, SlPr_TaxRef, 1, RemoveDiscByTax, PartySelectionForSale)
                        End If
                    ElseIf ToutToSale > 0 Then
                        TK_Imp = Sk_ImportToutToSale(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, LblTx, FrmAmrNo, SingleBillDt, FSlsh_Dt, FsIds, Fslsh, seslBY, SlBYtextBL_Dt, SlBYtextBL_Mt, mnyPID, ToutBySalesman, NoTUpk)
                    Else
                        If BySelectedBill = 0 Then
                            TK_Imp = JK_ImportSaleToutNEW(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, NM_1, mnyPID, ToutBySalesman, NoTUpk)
                        End If
                        If BySelectedBill = 5 Then
                            TK_Imp = JK_ImportSaleToutNewBySelectedSno(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, toutrtnEnable, ToutByTax, Head_Accs, NM_1, mnyPID, ToutBySalesman, NoTUpk)
                        End If
                    End If

                ElseIf cusParty.List1.Items(entd).ToString = "PACKING" And Val(Sal_ToutReNew) = 0 Then
                    ' PACKING is copied like sale and transferout, but without taxplan or salesman
                    ' filtering; renumbering selects the NEW routine.
                    TK_Imp = Sk_ImportSaleTout(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, packrtnEnable, 0, Head_Accs, mnyPID, 0, NoTUpk)
                ElseIf cusParty.List1.Items(entd).ToString = "PACKING" And Val(Sal_ToutReNew) = 5 Then
                    TK_Imp = JK_ImportSaleToutNEW(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, packrtnEnable, 0, Head_Accs, NM_1, mnyPID, 0, NoTUpk)

                ElseIf cusParty.List1.Items(entd).ToString = "CREDIT" Or cusParty.List1.Items(entd).ToString = "DEBIT" Then
                    ' Credit and debit share one routine. CreditNewIfExist is read from List2 only
                    ' when the salesman options were shown.
                    TK_Imp = Sk_ImportCreditDebit(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, AdjustEnable, AdjustStr, StockSameField, NoTUpk, CreditNewIfExist)

                ElseIf cusParty.List1.Items(entd).ToString = "REPLACE IN" Then
                    TK_Imp = Sk_ImportRplIn(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, StockSameField, NoTUpk)
                ElseIf cusParty.List1.Items(entd) = "REPLACE OUT" Or cusParty.List1.Items(entd).ToString = "BREAKAGE/EXPIRY" Or cusParty.List1.Items(entd).ToString = "HOLD" Or cusParty.List1.Items(entd).ToString = "SHORTAGE" Or cusParty.List1.Items(entd).ToString = "SURPLUS" Or cusParty.List1.Items(entd).ToString = "RELEASE" Then
                    TK_Imp = Sk_ImportOthers(cusParty.List1.Items(entd).ToString, FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, StockSameField, NoTUpk)
                ElseIf cusParty.List1.Items(entd).ToString = "PRODUCTION" Then
                    TK_Imp = SK_ImportProduction(FrmYear, ToYear, dbs1, dbs, cnp, con1, StockSameField, ipath, NoTUpk)
                ElseIf cusParty.List1.Items(entd).ToString = "PURCHASE ORDER" Then
                    ' PURCHASE ORDER is either converted into purchases or copied as orders, in
                    ' both cases with the salesman filter.
                    If Val(PoToPurchase) > 0 Then
                        TK_Imp = Sk_ImportPurchaseOrderToPurchase(FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, StockSameField, mnyPID, PoBySalesman, NoTUpk)
                    Else
                        TK_Imp = Sk_ImportPurchaseOrder(FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, StockSameField, mnyPID, PoBySalesman, NoTUpk)
                    End If
                ElseIf cusParty.List1.Items(entd).ToString = "ORDER-IN" Then
                    TK_Imp = Sk_ImportOrderIn(FrmYear, ToYear, dbs1, dbs, cnp, con1, ipath, StockSameField, mnyPID, OrderInBySalesman, NoTUpk)
                End If

                ' A routine that set NoTUpk stops the run before its count is shown.
                If NoTUpk Then Exit Sub
                ' A message appears only when the routine reports at least one imported row.
                If TK_Imp > 0 Then
                    MsgBox(TK_Imp & " Data Imported From " & cusParty.List1.Items(entd).ToString & " !!!", MsgBoxStyle.Information)
                End If
            End If
        Next
        ' After the loop, the selection form and both ADO connections are closed. The DAO
        ' databases are only released by the resets below.
        cusParty.Close()
        cnp.Close()
        con1.Close()

        ' Every local is reset before leaving. For numeric and Boolean locals this restores the
        ' default value; for recordsets, connections and DAO databases it drops the reference.
        TK_Imp = Nothing
        StockSameField = Nothing
        AdjustStr = Nothing
        IS_Newtext = Nothing
        Mno = Nothing
        FrmAmrNo = Nothing
        SlBnTxt = Nothing
        SlBYtextBL_Mt = Nothing
        SlBYtextBL_Dt = Nothing
        FsIds = Nothing
        Fslsh = Nothing
        Max_Sno = Nothing
        Tmp_id = Nothing
        FSlsh_Dt = Nothing
        Tmp_Text = Nothing
        mx_bl = Nothing
        TmpRs = Nothing
        ImpSno = Nothing
        NewRs = Nothing
        ImpMainDtRs = Nothing
        TmpImptoutDt = Nothing
        TmpTable = Nothing
        MaxLng = Nothing
        Strpb = Nothing
        LastMoVr = Nothing
        TmpVrP = Nothing
        LblTx = Nothing
        PartySelectionForSale = Nothing
        RemoveDiscByTax = Nothing
        NewSernoForTin = Nothing
        BySelectedBill = Nothing
        SlPr_TaxRef = Nothing
        Sal_ToutReNew = Nothing
        mnyPID = Nothing
        mnyA = Nothing
        mnyP_Accs = Nothing
        slType = Nothing
        J = Nothing
        AccIdx = Nothing
        rtTinSupporter = Nothing
        Head_Accs = Nothing
        entd = Nothing
        SelectParty = Nothing
        SingleBillDt = Nothing
        CreditNewIfExist = Nothing
        MoneyNewIfExist = Nothing
        OrderInBySalesman = Nothing
        PoBySalesman = Nothing
        MoneyBySalesman = Nothing
        ToutBySalesman = Nothing
        SaleBySalesman = Nothing
        ToutToSaleByMTax = Nothing
        TinToPurByMTax = Nothing
        PurToTout = Nothing
        PurToSale = Nothing
        SaleToPur = Nothing
        TinToSale = Nothing
        SaleToTin = Nothing
        ToutToTin = Nothing
        TinToPurchase = Nothing
        PurToTransferIn = Nothing
        PoToPurchase = Nothing
        ToutToSale = Nothing
        SaleToTout = Nothing
        TinByTax = Nothing
        PurByTax = Nothing
        ToutByTax = Nothing
        SaleByTax = Nothing
        Pty_EnAble = Nothing
        party_CO = Nothing
        party_company = Nothing
        party_money = Nothing
        party_tout = Nothing
        party_sale = Nothing
        MaxRcd11 = Nothing
        Tbl4 = Nothing
        Tbl3 = Nothing
        Tbl2 = Nothing
        Tbl1 = Nothing
        ToYear = Nothing
        FrmYear = Nothing
        J_yrto = Nothing
        J_yrfrom = Nothing
        strconn2 = Nothing
        ipath = Nothing
        ixFily = Nothing
        ansMainDb = Nothing
        upwd = Nothing
        rs_cn1 = Nothing
        rs2a = Nothing
        rs_cn = Nothing
        rs1a = Nothing
        rsBs = Nothing
        rsBs1 = Nothing
        rsSeries = Nothing
        rsTax = Nothing
        rsTax1 = Nothing
        NM_1 = Nothing
        NM_2 = Nothing
        Prs = Nothing
        cnp = Nothing
        rs = Nothing
        con1 = Nothing
        rs1 = Nothing
        rs2 = Nothing
        rs3 = Nothing
        dbs = Nothing
        dbs1 = Nothing
        AdjustEnable = Nothing
        PurrtnEnable = Nothing
        trtnEnable = Nothing
        tinrtnEnable = Nothing
        toutrtnEnable = Nothing
        packrtnEnable = Nothing
        seslBY = Nothing
        NoTUpk = Nothing
        SqlString = Nothing
        SqlString1 = Nothing
        AccFields = Nothing
        AccFields1 = Nothing
        StrLenGroupName = Nothing
        StrLenGroupName1 = Nothing
        StrGrp1 = Nothing
        StrGrp2 = Nothing
        StrGrp3 = Nothing
        StrGrp4 = Nothing
        SqlParty = Nothing
        StrAccountID1 = Nothing
        strTOut = Nothing
        strBSL1 = Nothing
        SqlStringDT = Nothing
        TmpStr1 = Nothing
        StrGL1 = Nothing
        StrGL2 = Nothing
        strBS = Nothing
        StrGL3 = Nothing
        strBS1 = Nothing
        StrGL4 = Nothing
        ' Exit Sub keeps the normal path from falling into the error handler.
        Exit Sub
' This is the handler target. Resume Next continues after whichever statement failed, so a single
' failing query, lookup or dialog read does not stop the run.
L12:
        Resume Next
    End Sub

End Module
