' Exports a chosen date range of transactions from the current company database into a separate
' password-protected Access file that the user picks. A new file starts as a byte copy of the
' source. Its tables are then pruned: master tables keep their rows, transaction tables are
' emptied, and every other ordinary table is dropped. An existing file is written into as it is.
' The sub then lists the document types whose header and detail tables exist in both files, lets
' the user pick some, stamps the range into the Dt table and hands each pick to a matching
' Sk_Export routine, which receives both DAO databases and both ADO connections. Errors go to one
' handler that logs them, retries lock errors and otherwise continues with the next statement,
' which the table lookups rely on.
Option Strict Off
Option Explicit On
Imports ADODB
Imports Microsoft.Office.Interop.Access

Partial Module SK_ModExportData

#Region "SK EXPORT DATA TO ACCESS"

    ''' <summary>
    ''' Runs the whole export in one pass and takes no parameters. The date range is read from cdt1
    ''' and cdt2 after the dialog, the paths and password come from pms and the save dialog, and the
    ''' results go straight into the chosen file.
    ''' </summary>
    Public Sub SK_ExportDataToExtDb_130510()

        ' Every runtime error below jumps to Err_Renamed. Its Resume Next is what lets a failed
        ' TableDefs lookup leave its name variable empty instead of stopping the export.
        On Error GoTo Err_Renamed
        Dim FsDb As IWshRuntimeLibrary.FileSystemObject
        Dim dbs As Dao.Database, Destdbs As Dao.Database
        Dim Source As String, Dest As String
        Dim tdefs As Dao.TableDef
        Dim destcnt As String
        Dim salecnt As String
        Dim purcnt As String
        Dim SrAdjustvaluecnt As String
        Dim Count As Integer, i As Integer, GCount As Integer
        Dim GTableCnt As Integer
        Dim GTableName As String
        Dim P1 As String
        Dim P2 As String
        Dim DlgType As Integer = 0
        Dim Settype As Integer
        Dim totalcnt As Integer
        Dim FinYearFrom As String, FinYearTo As String
        Dim StkTran As String, NoOfPreUpdate As Integer
        Dim ProdFound As Boolean
        Dim SerialPur As Boolean, SerialSRTin As Boolean
        Dim SerialSRSale As Boolean, SerialTinRet As Boolean, SerialToutRet As Boolean
        Dim SerialPackRet As Boolean
        Dim NoItemExp As Boolean
        Dim ADOS1 As New ADODB.Connection
        Dim ADOS2 As New ADODB.Connection
        Dim ADOstrcnn2 As String
        Dim GcnT As Integer

        ' A result of 5 from the date-range dialog ends the export before any file is touched.
        DlgType = Get_Dialog(0, 0, 0, 0, "report.date-range", "")
        If DlgType = 5 Then Exit Sub

        ' MM/dd/yyyy is the order Access reads inside #...# date literals, which the Dt update
        ' below builds from these strings; for example, 1 April 2023 becomes #04/01/2023#.
        FinYearFrom = Format(cdt1, "MM/dd/yyyy")
        FinYearTo = Format(cdt2, "MM/dd/yyyy")

        FsDb = New IWshRuntimeLibrary.FileSystemObject
        ' Only the path is taken from the save dialog; nothing is written to it until the copy or
        ' open steps further down.
        MDIForm1.CommonDialog1Save.InitialDirectory = WArea
        MDIForm1.CommonDialog1Save.Filter = "Access Files (*.accdb)|*.accdb"
        MDIForm1.CommonDialog1Save.FilterIndex = 2
        MDIForm1.CommonDialog1Save.RestoreDirectory = True
        MDIForm1.CommonDialog1Save.ShowDialog()
        Dest = MDIForm1.CommonDialog1Save.FileName

        Dim D_pwd As String
        D_pwd = pms.D_pwd

        ' A cancelled or blank save dialog stops here, before any connection is opened.
        If LTrim(RTrim(Dest)) = "" Then Exit Sub

        Dim rsCommon As New ADODB.Recordset
        ' Production is offered as an export choice only when the current database's Processing
        ' table has rows. The recordset is opened with a static cursor (3) so RecordCount holds
        ' the real row count rather than -1.
        Dim ExistProd As String = "Select * From Processing"
        rsCommon.Open(ExistProd, pms.G_Con, 3, -1)
        Count = rsCommon.RecordCount
        If Val(Count) > 0 Then
            ProdFound = True
        Else
            ProdFound = False
        End If
        If Not rsCommon Is Nothing Then
            rsCommon.Close()
        End If

        ' ADOS2 is the connection to the current (source) database. ADOS1, opened below, points at
        ' the export file, and both are passed to every exporter and to Sk_TablesSameField.
        ADOS2.Open(pms.ADOStrcnn)

        ' The source path is the company's base file name plus .accdb. It serves both as the copy
        ' template for a new export file and as the database opened as Destdbs.
        Source = pms.fileName & ".accdb"

        ' ACE OLE DB connection to the export file, using the source's database password; a newly
        ' created export file is a byte copy of the source and so carries the same password.
        ADOstrcnn2 = "Provider=Microsoft.ACE.OLEDB.12.0;User ID=admin;Data Source=" & Dest & ";Persist Security Info=False;Jet OLEDB:Database Password=" & D_pwd & "" & ""

        ' A new file is built by copying the source and pruning it; an existing file is opened as
        ' it is, keeping whatever it already holds.
        If Not FsDb.FileExists(Dest) Then

            ' Overwrite is True, but this branch runs only when the file does not exist yet.
            FsDb.CopyFile(Source, Dest, True)

            ADOS1.Open(ADOstrcnn2)
            ' Mind the naming: dbs is the export file and Destdbs is the source database. The
            ' table pruning, the Dt update and the TableDefs checks on P1/P2 all go through dbs.
            dbs = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(Dest, False, False, ";pwd=" & D_pwd & "")
            Destdbs = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(Source, False, False, ";pwd=" & D_pwd & "")

            ' Walks the TableDefs from the last index down to 0 because deleting a TableDef shifts
            ' the indexes of those after it; counting upward would skip the table that slides into
            ' a deleted slot.
            GTableCnt = dbs.TableDefs.Count - 1
            For i = GTableCnt To 0 Step -1
                ' Attributes of 0 marks an ordinary local table; system and linked tables carry
                ' attribute bits and are left alone.
                If dbs.TableDefs(i).Attributes = 0 Then

                    ' Settype decides each table's fate: 5 (the default) drops the table, 0 keeps
                    ' its structure but deletes every row, and 1 keeps it with all its rows. The
                    ' checks run in order, so a later match overrides an earlier one.
                    Settype = 5
                    GTableName = dbs.TableDefs(i).Name
                    If GTableName.ToUpper = "STOCK" Or GTableName.ToUpper = "ADJUSTVALUE" Or GTableName.ToUpper = "MONEY" Or GTableName.ToUpper = "MONEYDETAIL" _
                        Or GTableName.ToUpper = "VOUCHER" Or GTableName.ToUpper = "VOUCHERDETAIL" Or GTableName.ToUpper = "JOURNAL" Or GTableName.ToUpper = "JOURNALDETAIL" Then
                        Settype = 0 ' do not delete table
                    End If

                    '-------COOLER--------
                    If GTableName.ToUpper = "PURCHASE" Or GTableName.ToUpper = "PURCHASEDETAIL" Or GTableName.ToUpper = "TRANSFERIN" Or GTableName.ToUpper = "TRANSFERINDETAIL" _
                        Or GTableName.ToUpper = "SALE" Or GTableName.ToUpper = "SALEDETAIL" Or GTableName.ToUpper = "TRANSFEROUT" Or GTableName.ToUpper = "TRANSFEROUTDETAIL" _
                        Or GTableName.ToUpper = "PACK" Or GTableName.ToUpper = "PACKDETAIL" _
                        Or GTableName.ToUpper = "CREDIT" Or GTableName.ToUpper = "CREDITDETAIL" Or GTableName.ToUpper = "DEBIT" Or GTableName.ToUpper = "DEBITDETAIL" _
                        Or GTableName.ToUpper = "CHALLAN" Or GTableName.ToUpper = "CHALLANDETAIL" Or GTableName.ToUpper = "REPLACEIN" Or GTableName.ToUpper = "REPLACEINDETAIL" _
                        Or GTableName.ToUpper = "REPLACEOUT" Or GTableName.ToUpper = "REPLACEOUTDETAIL" Or GTableName.ToUpper = "SHORTAGE" Or GTableName.ToUpper = "SHORTAGEDETAIL" _
                        Or GTableName.ToUpper = "SURPLUS" Or GTableName.ToUpper = "SURPLUSDETAIL" Or GTableName.ToUpper = "BREAKAGE" Or GTableName.ToUpper = "BREAKAGEDETAIL" _
                        Or GTableName.ToUpper = "HOLD" Or GTableName.ToUpper = "HOLDDETAIL" Or GTableName.ToUpper = "RELEASE" Or GTableName.ToUpper = "RELEASEDETAIL" Then
                        Settype = 0 ' do not delete table
                    End If

                    If GTableName.ToUpper = "PURRETURNDETAIL" Or GTableName.ToUpper = "SALESRETURNDETAIL" Or GTableName.ToUpper = "TINRETURNDETAIL" _
                        Or GTableName.ToUpper = "TOUTRETURNDETAIL" Or GTableName.ToUpper = "PACKRETURNDETAIL" Then
                        Settype = 0 ' do not delete table
                    End If
                    '-------COOLER--------

                    '-------Comp + Taxplan------
                    If GTableName.ToUpper = "DT" Or GTableName.ToUpper = "GROUPACCOUNT" Or GTableName.ToUpper = "DISTRICT" Or GTableName.ToUpper = "GROUP" Or GTableName.ToUpper = "UNIT" _
                        Or GTableName.ToUpper = "PRODCOMPDETAIL" Or GTableName.ToUpper = "COMP" Or GTableName.ToUpper = "TAXPLAN" Or GTableName.ToUpper = "PARTY" Or GTableName.ToUpper = "PRODUCT" _
                        Or GTableName.ToUpper = "BILLSERIES" Then
                        ' Master and setup tables, including Dt, parties, products, groups, tax
                        ' plans and bill series, get Settype 1. It is the only value that keeps a
                        ' table together with its rows.
                        Settype = 1 ' do not delete table
                    End If
                    If GTableName.ToUpper = "COMPANYORDER" Or GTableName.ToUpper = "COMPANYORDERDETAIL" Or GTableName.ToUpper = "COMPANYORDERBILLDETAILS" _
                        Or GTableName.ToUpper = "ORDERIN" Or GTableName.ToUpper = "ORDERINDETAIL" Then
                        Settype = 0 ' do not delete table
                    End If

                    If GTableName.ToUpper = "FOOTERDETAIL" Or GTableName.ToUpper = "SDATADETAIL" Or GTableName.ToUpper = "SIZEDATA" Or GTableName.ToUpper = "RSCOLLECTIONDETAIL" Then
                        Settype = 0 ' do not delete table
                    End If
                    '-------Comp + Taxplan------
                    If Val(Settype) > 0 Then
                        ' Settype 1 takes the empty branch, so the table stays untouched; the only
                        ' other positive value that reaches here is 5, which drops the table.
                        If Settype = "1" Then
                        Else
                            dbs.TableDefs.Delete(GTableName)
                        End If
                    Else
                        ' Tables marked 0 keep their design but lose every row copied from the
                        ' source, leaving them empty for the exporters to fill with the chosen
                        ' range.
                        dbs.Execute("Delete * From [" & GTableName & "]")
                    End If
                End If
            Next

        Else
            ' Existing export file: same connection and database pairing as the new-file branch,
            ' but with no pruning.
            ADOS1.Open(ADOstrcnn2)
            dbs = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(Dest, False, False, ";pwd=" & D_pwd & "")
            Destdbs = pms.AccessApplication_definst.Workspaces(0).OpenDatabase(Source, False, False, ";pwd=" & D_pwd & "")
            ' Production is never offered when writing into an existing file, whatever the
            ' Processing check found.
            ProdFound = False
        End If

        ' cusParty serves as the selection dialog; all four lists are cleared before being
        ' refilled for this run.
        cusParty.List1.Items.Clear()
        cusParty.List2.Items.Clear()
        cusParty.List3.Items.Clear()
        cusParty.List4.Items.Clear()
        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        ' Each check resets the name variables first. If a table is missing from either file, its
        ' TableDefs lookup raises an error and the handler's Resume Next skips the assignment, so
        ' the variable stays empty and the flag ends False.
        P1 = ""
        P2 = ""
        P1 = dbs.TableDefs("Adjustvalue").Name
        P2 = Destdbs.TableDefs("Adjustvalue").Name
        If P1 <> "" And P2 <> "" Then
            ' SerialPur ends True only when Adjustvalue exists in both files; it gates the
            ' Adjustvalue comparison further down and is handed to most exporters.
            SerialPur = True
        Else
            SerialPur = False
        End If

        P1 = ""
        P2 = ""
        ' The five return-detail flags follow the same pattern, and each goes only to the exporter
        ' of its matching type: purchase, sale, transfer-in, transfer-out or packing.
        P1 = dbs.TableDefs("PurReturnDetail").Name
        P2 = Destdbs.TableDefs("PurReturnDetail").Name
        If P1 <> "" And P2 <> "" Then
            SerialSRTin = True
        Else
            SerialSRTin = False
        End If

        P1 = ""
        P2 = ""
        P1 = dbs.TableDefs("salesreturndetail").Name
        P2 = Destdbs.TableDefs("salesreturndetail").Name
        If P1 <> "" And P2 <> "" Then
            SerialSRSale = True
        Else
            SerialSRSale = False
        End If

        P1 = ""
        P2 = ""
        P1 = dbs.TableDefs("TinReturnDetail").Name
        P2 = Destdbs.TableDefs("TinReturnDetail").Name
        If P1 <> "" And P2 <> "" Then
            SerialTinRet = True
        Else
            SerialTinRet = False
        End If

        P1 = ""
        P2 = ""
        P1 = dbs.TableDefs("toutreturndetail").Name
        P2 = Destdbs.TableDefs("toutreturndetail").Name
        If P1 <> "" And P2 <> "" Then
            SerialToutRet = True
        Else
            SerialToutRet = False
        End If

        P1 = ""
        P2 = ""
        P1 = dbs.TableDefs("packreturndetail").Name
        P2 = Destdbs.TableDefs("packreturndetail").Name
        If P1 <> "" And P2 <> "" Then
            SerialPackRet = True
        Else
            SerialPackRet = False
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        ' A document type is listed only when its header and detail tables exist both in the
        ' export file (P1, P2 from dbs) and in the source (destcnt, salecnt from Destdbs). The
        ' blocks that follow repeat this for other table pairs, and the dispatch loop later
        ' matches the list text, not the table name.
        P1 = dbs.TableDefs("Money").Name
        P2 = dbs.TableDefs("Moneydetail").Name
        destcnt = Destdbs.TableDefs("Money").Name
        salecnt = Destdbs.TableDefs("Moneydetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("MONEY")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Voucher").Name
        P2 = dbs.TableDefs("Voucherdetail").Name
        destcnt = Destdbs.TableDefs("Voucher").Name
        salecnt = Destdbs.TableDefs("Voucherdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("VOUCHER")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Journal").Name
        P2 = dbs.TableDefs("Journaldetail").Name
        destcnt = Destdbs.TableDefs("Journal").Name
        salecnt = Destdbs.TableDefs("Journaldetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("JOURNAL")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Purchase").Name
        P2 = dbs.TableDefs("Purchasedetail").Name
        destcnt = Destdbs.TableDefs("Purchase").Name
        salecnt = Destdbs.TableDefs("Purchasedetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("PURCHASE")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Sale").Name
        P2 = dbs.TableDefs("Saledetail").Name
        destcnt = Destdbs.TableDefs("Sale").Name
        salecnt = Destdbs.TableDefs("Saledetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("SALE")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Transferin").Name
        P2 = dbs.TableDefs("Transferindetail").Name
        destcnt = Destdbs.TableDefs("Transferin").Name
        salecnt = Destdbs.TableDefs("Transferindetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("TRANSFERIN")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Transferout").Name
        P2 = dbs.TableDefs("Transferoutdetail").Name
        destcnt = Destdbs.TableDefs("Transferout").Name
        salecnt = Destdbs.TableDefs("Transferoutdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("TRANSFEROUT")
            End If
        End If
        ' PRODUCTION has no table check here; it depends only on ProdFound, which can be True only
        ' for a new file whose source Processing table has rows.
        If ProdFound = True Then
            cusParty.List1.Items.Add("PRODUCTION")
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Credit").Name
        P2 = dbs.TableDefs("Creditdetail").Name
        destcnt = Destdbs.TableDefs("Credit").Name
        salecnt = Destdbs.TableDefs("Creditdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("CREDIT")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Debit").Name
        P2 = dbs.TableDefs("Debitdetail").Name
        destcnt = Destdbs.TableDefs("Debit").Name
        salecnt = Destdbs.TableDefs("Debitdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("DEBIT")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Challan").Name
        P2 = dbs.TableDefs("Challandetail").Name
        destcnt = Destdbs.TableDefs("Challan").Name
        salecnt = Destdbs.TableDefs("Challandetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("CHALLAN")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Pack").Name
        P2 = dbs.TableDefs("Packdetail").Name
        destcnt = Destdbs.TableDefs("Pack").Name
        salecnt = Destdbs.TableDefs("Packdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("PACKING")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Replacein").Name
        P2 = dbs.TableDefs("Replaceindetail").Name
        destcnt = Destdbs.TableDefs("Replacein").Name
        salecnt = Destdbs.TableDefs("Replaceindetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("REPLACE IN")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Replaceout").Name
        P2 = dbs.TableDefs("Replaceoutdetail").Name
        destcnt = Destdbs.TableDefs("Replaceout").Name
        salecnt = Destdbs.TableDefs("Replaceoutdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("REPLACE OUT")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Shortage").Name
        P2 = dbs.TableDefs("Shortagedetail").Name
        destcnt = Destdbs.TableDefs("Shortage").Name
        salecnt = Destdbs.TableDefs("Shortagedetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("SHORTAGE")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Surplus").Name
        P2 = dbs.TableDefs("Surplusdetail").Name
        destcnt = Destdbs.TableDefs("Surplus").Name
        salecnt = Destdbs.TableDefs("Surplusdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("SURPLUS")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Breakage").Name
        P2 = dbs.TableDefs("Breakagedetail").Name
        destcnt = Destdbs.TableDefs("Breakage").Name
        salecnt = Destdbs.TableDefs("Breakagedetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("BREAKAGE/EXPIRY")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Hold").Name
        P2 = dbs.TableDefs("Holddetail").Name
        destcnt = Destdbs.TableDefs("Hold").Name
        salecnt = Destdbs.TableDefs("Holddetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("HOLD")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("Release").Name
        P2 = dbs.TableDefs("Releasedetail").Name
        destcnt = Destdbs.TableDefs("Release").Name
        salecnt = Destdbs.TableDefs("Releasedetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("RELEASE")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("companyorder").Name
        P2 = dbs.TableDefs("companyorderdetail").Name
        destcnt = Destdbs.TableDefs("companyorder").Name
        salecnt = Destdbs.TableDefs("companyorderdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("PURCHASE ORDER")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        P1 = dbs.TableDefs("OrderIn").Name
        P2 = dbs.TableDefs("OrderIndetail").Name
        destcnt = Destdbs.TableDefs("OrderIn").Name
        salecnt = Destdbs.TableDefs("OrderIndetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("ORDER-IN")
            End If
        End If

        P1 = ""
        P2 = ""
        destcnt = ""
        salecnt = ""
        ' Same tables as TRANSFEROUT, listed a second time under another label; the dispatch loop
        ' sends it to the same exporter with mode 1 instead of 0.
        P1 = dbs.TableDefs("Transferout").Name
        P2 = dbs.TableDefs("Transferoutdetail").Name
        destcnt = Destdbs.TableDefs("Transferout").Name
        salecnt = Destdbs.TableDefs("Transferoutdetail").Name
        If P1 <> "" And P2 <> "" Then
            If destcnt <> "" And salecnt <> "" Then
                cusParty.List1.Items.Add("SELECTED TRANSFEROUT")
            End If
        End If

        ' List2 gets fixed report choices, and List3 and List4 get tax names and parties read from
        ' the source. All three are hidden before the dialog opens, so only List1 is offered here.
        cusParty.List2.Items.Add("SALE BY TAXPLAN")
        cusParty.List2.Items.Add("TRANSFEROUT BY TAXPLAN")
        cusParty.List2.Items.Add("PURCHASE BY TAXPLAN")
        cusParty.List2.Items.Add("TRANSFERIN BY TAXPLAN")
        cusParty.List2.Items.Add("SALE TO TRANSFEROUT")
        cusParty.List2.Items.Add("TRANSFEROUT TO SALE")
        cusParty.List2.Items.Add("SALE BY SALESMAN")
        cusParty.List2.Items.Add("TRANSFEROUT BY SALESMAN")

        ' The shared recordset is reopened on ADOS2, the source connection, after the earlier
        ' close; it has to be closed again before its next Open.
        rsCommon.Open("Select Distinct Taxname As Taxname From Taxplan Order By Taxname", ADOS2, 3, -1)
        totalcnt = rsCommon.RecordCount
        If totalcnt > 0 Then
            While Not rsCommon.EOF
                cusParty.List3.Items.Add(rsCommon.Fields("Taxname").Value.ToString())
                rsCommon.MoveNext()
            End While
        End If

        If Not rsCommon Is Nothing Then
            rsCommon.Close()
        End If

        ' Only parties with accounttype 30 are read, and only their Pname values go into the list.
        rsCommon.Open("Select * From Party Where accounttype = (30) Order By Pname", ADOS2, 3, -1)
        totalcnt = rsCommon.RecordCount
        If totalcnt > 0 Then
            While Not rsCommon.EOF
                cusParty.List4.Items.Add(rsCommon.Fields("Pname").Value.ToString())
                rsCommon.MoveNext()
            End While
        End If

        If Not rsCommon Is Nothing Then
            rsCommon.Close()
        End If

        ' MultiExtended lets the user pick several document types with Shift and Ctrl; the
        ' selected items are exported in list order.
        cusParty.List1.SelectionMode = SelectionMode.MultiExtended
        cusParty.List2.Visible = False
        cusParty.List3.Visible = False
        cusParty.List4.Visible = False
        cusParty.ShowDialog()

        ' Ends only when there was nothing to offer; an empty selection is caught a few lines
        ' down, after the Dt update has already run.
        If cusParty.List1.Items.Count = 0 Then Exit Sub

        Dim SqlStr001 As String
        ' Stamps the chosen range into every row of the export file's Dt table. If no row changed,
        ' for example because Dt has no rows, RecordsAffected is 0 and a single row is inserted
        ' instead.
        SqlStr001 = "Update [Dt] SET yearfrom = #" & FinYearFrom & "#, yearto = #" & FinYearTo & "#"
        dbs.Execute(SqlStr001)
        NoOfPreUpdate = dbs.RecordsAffected
        If Val(NoOfPreUpdate) = 0 Then
            StkTran = "INSERT Into [Dt] (yearfrom,yearto) VALUES (#" & FinYearFrom & "#,#" & FinYearTo & "#)"
            dbs.Execute(StkTran)
        End If

        ' Checks whether anything is selected: GCount becomes 5 and the loop stops at the first
        ' selected item. With no selection GCount stays 0 and the sub exits.
        For i = 0 To cusParty.List1.Items.Count - 1
            If cusParty.List1.GetSelected(i) Then GCount = 5 : Exit For
        Next i
        If GCount = 0 Then Exit Sub

        ' Compared only when Adjustvalue exists in both files; otherwise SrAdjustvaluecnt stays
        ' Nothing and is passed on that way.
        If SerialPur = True Then
            SrAdjustvaluecnt = Sk_TablesSameField("Adjustvalue", "Adjustvalue", ADOS1, ADOS2, "A")
        End If

        ' PurcnT is the same variable as the purcnt declared above, because Visual Basic names are
        ' case-insensitive. This Stock comparison result goes to every exporter except the money,
        ' voucher and journal one.
        PurcnT = Sk_TablesSameField("Stock", "Stock", ADOS1, ADOS2, "QUANTITY")
        NoItemExp = False
        ' Dispatches each selected item by its list text to an exporter. GcnT is reset for each
        ' item so the message below reports only that item's count.
        For i = 0 To cusParty.List1.Items.Count - 1
            GcnT = 0
            If cusParty.List1.GetSelected(i) Then
                If cusParty.List1.Items(i).ToString = "MONEY" Or cusParty.List1.Items(i).ToString = "VOUCHER" Or cusParty.List1.Items(i).ToString = "JOURNAL" Then
                    GcnT = Sk_ExportMVJ(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, NoItemExp)
                ElseIf cusParty.List1.Items(i).ToString = "PURCHASE" Then
                    GcnT = Sk_ExportPurTin(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, SerialSRTin, NoItemExp)
                ElseIf cusParty.List1.Items(i).ToString = "TRANSFERIN" Then
                    GcnT = Sk_ExportPurTin(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, SerialTinRet, NoItemExp)

                    '-------COOLER--------
                ElseIf cusParty.List1.Items(i).ToString = "CHALLAN" Then
                    ' Challan goes through the purchase exporter with both serial flags forced
                    ' False, so neither the Adjustvalue nor the return-detail flag is set for it.
                    GcnT = Sk_ExportPurTin(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, False, SrAdjustvaluecnt, PurcnT, False, NoItemExp)
                    '-------COOLER--------

                ElseIf cusParty.List1.Items(i).ToString = "SALE" Then
                    GcnT = Sk_ExportSaleTout(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, SerialSRSale, NoItemExp, 0)
                ElseIf cusParty.List1.Items(i).ToString = "TRANSFEROUT" Then
                    GcnT = Sk_ExportSaleTout(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, SerialToutRet, NoItemExp, 0)
                ElseIf cusParty.List1.Items(i).ToString = "SELECTED TRANSFEROUT" Then
                    ' The selected-transfer-out choice passes the plain TRANSFEROUT name with mode
                    ' 1, while the ordinary sale, transfer-out and packing calls pass 0.
                    GcnT = Sk_ExportSaleTout("TRANSFEROUT", FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, SerialToutRet, NoItemExp, 1)

                    '-------COOLER--------
                ElseIf cusParty.List1.Items(i).ToString = "PACKING" Then
                    GcnT = Sk_ExportSaleTout(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, SerialPackRet, NoItemExp, 0)
                ElseIf cusParty.List1.Items(i).ToString = "CREDIT" Or cusParty.List1.Items(i).ToString = "DEBIT" Then
                    GcnT = Sk_ExportCreditDebit(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, SerialPur, SrAdjustvaluecnt, PurcnT, NoItemExp)
                ElseIf cusParty.List1.Items(i).ToString = "REPLACE IN" Then
                    GcnT = Sk_ExportRplIn(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, PurcnT, NoItemExp)
                ElseIf cusParty.List1.Items(i).ToString = "REPLACE OUT" Or cusParty.List1.Items(i).ToString = "BREAKAGE/EXPIRY" Or cusParty.List1.Items(i).ToString = "HOLD" _
                    Or cusParty.List1.Items(i).ToString = "SHORTAGE" Or cusParty.List1.Items(i).ToString = "SURPLUS" Or cusParty.List1.Items(i) = "RELEASE" Then
                    ' These six document types share one exporter, which tells them apart by the
                    ' list text it receives.
                    GcnT = Sk_ExportOthers(cusParty.List1.Items(i).ToString, FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, PurcnT, NoItemExp)

                ElseIf cusParty.List1.Items(i) = "PRODUCTION" Then
                    ' Production, purchase-order and order-in exporters take no type name, only
                    ' the range, both databases, both connections, the file path and the Stock
                    ' result.
                    GcnT = Sk_ExportProduction(FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, PurcnT, Dest, NoItemExp)

                ElseIf cusParty.List1.Items(i) = "PURCHASE ORDER" Then
                    GcnT = Sk_ExportPurchaseOrder(FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, PurcnT, NoItemExp)

                ElseIf cusParty.List1.Items(i) = "ORDER-IN" Then
                    GcnT = Sk_ExportOrderIn(FinYearFrom, FinYearTo, dbs, Destdbs, ADOS1, ADOS2, Dest, PurcnT, NoItemExp)

                    '-------COOLER--------
                End If
            End If
            ' Once NoItemExp is True the sub returns at once, skipping any remaining selected
            ' items, the dialog close and the connection closing below.
            If NoItemExp = True Then
                Exit Sub
            End If
            ' A count of 0 shows no message; for example, 12 rows exported for SALE shows "12 Data
            ' Exported From SALE !!!".
            If GcnT > 0 Then
                MsgBox(GcnT & " Data Exported From " & cusParty.List1.Items(i).ToString() & " !!!", MsgBoxStyle.Information)
            End If
        Next i
        ' Normal end: closes the dialog and both ADO connections, then clears the locals before
        ' leaving.
        cusParty.Close()

        ADOS1.Close()
        ADOS2.Close()
        GcnT = 0
        PurcnT = Nothing
        SrAdjustvaluecnt = Nothing
        GCount = 0
        StkTran = Nothing
        NoOfPreUpdate = 0
        SqlStr001 = Nothing
        totalcnt = 0
        salecnt = Nothing
        destcnt = Nothing
        P2 = Nothing
        P1 = Nothing
        GTableName = Nothing
        Settype = 0
        i = 0
        GTableCnt = 0
        ADOstrcnn2 = Nothing
        Source = Nothing
        Count = 0
        Dest = Nothing
        D_pwd = Nothing
        FinYearTo = Nothing
        FinYearFrom = Nothing
        DlgType = 0
        NoItemExp = False
        SerialSRTin = False
        SerialSRSale = False
        SerialTinRet = False
        SerialToutRet = False
        ProdFound = False
        tdefs = Nothing
        rsCommon = Nothing
        SerialPur = False
        SerialPackRet = False
        ProdFound = False
        dbs = Nothing
        Destdbs = Nothing
        tdefs = Nothing
        ADOS1 = Nothing
        ADOS2 = Nothing
        ' Keeps normal flow from falling through into the error handler.
        Exit Sub

Err_Renamed:
        ' Builds a stack trace with file information from the exception behind the current error
        ' and keeps only the last 8 characters of its text for the log entry.
        Dim st As Diagnostics.StackTrace = New Diagnostics.StackTrace(Err.GetException, True)
        Dim tasString As String
        tasString = Right(st.ToString, 8)
        Dim StrFun As String = ""
        ' StrFun is overwritten on each pass, so after the loop it holds only the method name of
        ' the last frame in the trace.
        For Each S As Diagnostics.StackFrame In st.GetFrames
            StrFun = S.GetMethod.Name & vbCrLf
        Next
        ' Lock and update conflicts are appended to the log, and after a two-second pause Resume
        ' runs the failing statement again. This repeats for as long as the error persists.
        If Err.Description.Contains("currently locked") = True Or Err.Description.Contains("Could not update") = True Then
            My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & tasString & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & StrFun & vbCrLf, True)
            System.Threading.Thread.Sleep(2000) : Resume
        End If
        ' Any other error, including a missing table in the TableDefs checks, is appended to the
        ' same log file. Execution then continues at the statement after the one that failed.
        My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\operation\errorlog\ModExportDataSaveErr.txt", "  LN: -" & tasString & Err.Number.ToString & " -Run Time Ex:(" & Err.Description & ") Fun:" & StrFun & vbCrLf, True)
        Resume Next
    End Sub

#End Region

End Module
