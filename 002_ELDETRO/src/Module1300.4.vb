' Builds and shows a pick list of batches a party has supplied for one product, so a return entry
' can be filled from the chosen batch. Receipt rows (purchases, credit notes and transfer-ins) are
' gathered from the open database and from each data file named in companylist; only when none are
' found anywhere does it list the product's current stock instead. The rows go into the shared
' asFrmBatchList grid, whose columns, captions, fonts, size and screen position come from a stored
' layout string or a built-in default. After the modal dialog closes, the selected row is copied
' into the calling form's text boxes and focus moves to the given control. The module-level mytemp
' recordset and the shared form are reused on every call, so each call refills them from scratch.
Imports PMSWNET.pms

Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports Microsoft.Vbe.Interop
Imports PMSWNET.PmsUtl
Imports Microsoft.Office.Interop.Access.Dao
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module Module1300

    'batch list from the party's receipts, used in the return module
    Public Sub rkBatchBrowsingDBT(ByRef FormName As Object, ByRef InvoiceType As String, ByRef ProductCode As Integer, ByRef CallingObject As TextBox, ByRef billingOn As String, ByRef BatchObject As TextBox, ByRef ObjectToBeFocused As TextBox, Optional ByRef MRPRateObject As TextBox = Nothing, Optional ByRef SaleRateObject As TextBox = Nothing, Optional ByRef schemeObject As TextBox = Nothing, Optional ByRef ExciseObject As TextBox = Nothing, Optional ByRef ObjectToBeFocusedAfterRejectWindow As Object = Nothing, Optional ByRef cmpName As String = "", Optional ByRef asTempBatchSournce As Boolean = False)
        ' With this handler any runtime error is skipped and execution continues at the next
        ' statement, so a missing field, a failed open or a bad conversion leaves the affected
        ' cell or text box unchanged instead of stopping the list. FormName is late bound and must
        ' expose the text boxes and flags read below (Text33, Text36, Text39, Text40, Text32,
        ' btnAllSupp and the target boxes). asTempBatchSournce is ByRef: it is set True when
        ' receipt rows were listed and False when the stock fallback found rows.
        On Error Resume Next

        Dim bname As Object
        Dim Ix As Integer, index As Integer
        Dim oldBatchListGridValue As Object, CurrentSate As Object
        Dim checknodata As Integer
        Dim taxper2 As String = String.Empty
        Dim discount As Double
        Dim scm As String = String.Empty
        Dim counter As Integer, Itemcount As Integer
        Dim Product As Object
        Dim Currentrec As Integer, k As Integer, companyCount As Integer
        Dim Batch1 As String = String.Empty
        Dim Batch As String = String.Empty
        Dim Totalrecd As Object
        Dim iss As Integer
        Dim _batchReqCheckSBTYPE As String = String.Empty
        Dim PartyName As String = String.Empty
        Dim Squery As String = String.Empty
        Dim rkgrd_mrow As Integer
        Dim stringAllAfterSplit As String() = Nothing
        Dim VisibleColumnsCaption As String() = Nothing
        Dim VisibleColumnsWidth As String() = Nothing
        Dim VisibleColumnsTextAlignment As String() = Nothing
        Dim VisibleColumnsName As String()
        Dim dnvalue As Integer = 0

        Squery = ""

        Dim isUserClickedEscape As Boolean = False

        Dim cstm_browse_DBT As System.Data.DataRow()
        ' Looks up the stored layout for this list; when a row exists, its fieldvalue3 holds the
        ' whole layout string, with its sections joined by the literal separator |PMS|.
        cstm_browse_DBT = GetParameter2DataTable("fieldName1='BatchListSettingDBT'", False, 0, False)
        Dim tempDBTbatchList As String = String.Empty
        Dim isDBTList_Defaults As Boolean = False
        Dim isDBTList_UserDefined As Boolean = False

        If cstm_browse_DBT.Length > 0 Then
            tempDBTbatchList = cstm_browse_DBT(0)("fieldvalue3").ToString()
        Else
            ' Built-in layout used when nothing is stored. Split on |PMS| it gives six sections:
            ' 18 field tags (asFld0 to asFld17), 19 captions, 19 widths, 19 alignment codes, then
            ' 0 and 1. With only six sections the font string below keeps its default.
            ' isDBTList_Defaults records that this default was taken, which later turns on the
            ' fixed column hiding for the built-in layout.
            tempDBTbatchList = "asFld0,asFld1,asFld2,asFld3,asFld4,asFld5,asFld6,asFld7,asFld8,asFld9,asFld10,asFld11,asFld12,asFld13,asFld14,asFld15,asFld16,asFld17|PMS|PNO1," & batchName() & ",EXP DATE,QUANTITY,QTY IN STOCK,FREE,PUR RATE,DISCOUNT,SCHEME,TAX PLAN,SALE RATE,TRADE RATE,MRP,INV NO,DATE,REC.NO,REC.DATE,SUPPLIER NAME,ORG RATE|PMS|" & "8,12,10,10,12,10,10,10,10,10,10,10,10,10,10,10,10,15,10|PMS|1,1,1,7,7,7,7,7,1,1,7,7,7,1,1,1,1,1,1|PMS|0|PMS|1"
            isDBTList_Defaults = True
        End If

        Dim cstmm_gridFontString As String = String.Empty
        ' Font settings as name;size;bold;italic;color;mode, split on semicolons after the grid is
        ' filled. Here the size is 10, bold and italic are off and the mode field is 1, which
        ' later styles the body cells only. A seventh layout section, when present, replaces this
        ' string.
        cstmm_gridFontString = "MS Sans Serif;10;0;0;0;1"

        Dim gridFontName As String = String.Empty
        Dim gridFontSize As String = String.Empty
        Dim gridFontBold As String = String.Empty
        Dim gridFontItalic As String = String.Empty
        Dim gridFontColor As String = String.Empty
        Dim gridFontMultipleForDefaultColorWidth As String = String.Empty
        Dim asFld_FirstPart() As String
        Dim separatedValue As String = String.Empty

        If tempDBTbatchList <> "" Then
            ' Section 0 decides how many columns are laid out. Removing the asFld prefix turns
            ' "asFld0,asFld1,..." into "0,1,...", so stringAllAfterSplit has one entry per
            ' configured column and its upper bound (17 for the default) ends the layout loop;
            ' captions, widths and alignments are then read by that same position.
            asFld_FirstPart = Split(tempDBTbatchList, "|PMS|")

            VisibleColumnsName = Split(asFld_FirstPart(0), ",")
            separatedValue = Replace(asFld_FirstPart(0), "asFld", "")
            stringAllAfterSplit = Split(separatedValue, ",")
            VisibleColumnsCaption = Split(asFld_FirstPart(1), ",")
            VisibleColumnsWidth = Split(asFld_FirstPart(2), ",")
            VisibleColumnsTextAlignment = Split(asFld_FirstPart(3), ",")
            dnvalue = Val(asFld_FirstPart(5))

            ' Only a layout with a seventh section carries its own font string; shorter layouts
            ' keep the default above.
            If asFld_FirstPart.Length > 6 Then
                cstmm_gridFontString = asFld_FirstPart(6)
            End If

        End If

        Dim Currentcompanycode As Integer
        Dim FieldBatchno As String
        Dim billinpartycode As Integer, ProdCode As Integer
        Dim Sds1 As Recordset, Sds2 As Recordset, Sds3 As Recordset
        Dim ProductName As String, sqlqry As String
        Dim dbsp As Database
        Dim WArea3 As Object
        Dim Ssql As String
        Dim FsestateCode As Integer, TsestateCode As Integer
        Dim Scomp As Recordset, Spr As Recordset
        Dim sp As String
        Dim ComponentOfStringForBatchBrowsing() As String
        Dim purchrate As Double
        Dim idx As Integer, rkgrd_mcol As Integer, cValue_ As Integer
        Dim lpRectwindow As PmsUtl.RECT
        Dim Y1 As Integer, X1 As Integer, Yv2 As Integer, rectleft2 As Integer
        Dim CurrentWidth1 As Integer, CurrentHeight1 As Integer
        Dim defaultQty As Integer, totalQtyHeightP As Integer
        Dim totalqty As Double
        Dim tmj As Integer
        Dim vll As String, vla As String, vlb As String
        Dim netrate As Double

        'Some of preparation
        With asFrmBatchList
            ' Setting Rows to 0 clears any earlier fill of the shared form. The grid then has a
            ' header row and one blank row; each record written later adds a row, so there is
            ' always one spare row at the bottom until it is removed just before the dialog opens.
            .asGrid.Rows = 0
            .asGrid.Cols = 19
            .Label9.Text = "0"
            .asGrid.Rows = .asGrid.Rows + 2
            .asGrid.FixedRows = 1

            ' These captions sit at fixed positions that the fill loops and the copy-back code
            ' address by index; a stored layout may overwrite them, and the copy-back checks a
            ' column's caption before using it.
            .asGrid.set_TextMatrix(0, 0, "PNO1")
            .asGrid.set_TextMatrix(0, 1, batchName())
            .asGrid.set_TextMatrix(0, 2, "EXP DATE")
            .asGrid.set_TextMatrix(0, 3, "QUANTITY")
            .asGrid.set_TextMatrix(0, 4, "QTY IN STOCK")
            .asGrid.set_TextMatrix(0, 5, "FREE")
            .asGrid.set_TextMatrix(0, 6, "PUR RATE")
            .asGrid.set_TextMatrix(0, 7, "DISCOUNT")
            .asGrid.set_TextMatrix(0, 8, "SCHEME")
            .asGrid.set_TextMatrix(0, 9, "TAX PLAN")
            .asGrid.set_TextMatrix(0, 10, "SALE RATE")
            .asGrid.set_TextMatrix(0, 11, "TRADE RATE")
            .asGrid.set_TextMatrix(0, 12, "MRP")
            .asGrid.set_TextMatrix(0, 13, "INV NO")
            .asGrid.set_TextMatrix(0, 14, "DATE")
            .asGrid.set_TextMatrix(0, 15, "REC.NO")
            .asGrid.set_TextMatrix(0, 16, "REC.DATE")
            .asGrid.set_TextMatrix(0, 17, "SUPPLIER NAME")
            .asGrid.set_TextMatrix(0, 18, "ORG. RATE")
        End With

        Mytable2.Index = "stock1"
        Mytable3.Index = "party1"

        FieldBatchno = String.Empty
        ProductName = String.Empty

        ' Text33 must be filled: without it a message is shown, focus returns there and nothing is
        ' listed. The party code in Text40 and the product code in Text39 are read with Val, so
        ' non-numeric text becomes 0 and the queries then match that code.
        PartyName = FormName.Text33.Text

        If PartyName = "" Then
            MsgBox("Select The Party")
            FormName.Text33.Focus()
            Exit Sub
        End If

        billinpartycode = Val(FormName.Text40.Text)

        ' A blank Text36 ends the routine with no message and the grid left in its reset state.
        PartyName = FormName.Text36.Text

        If PartyName = "" Then

            Exit Sub
        End If

        ProdCode = Val(FormName.Text39.Text)

        ' Text32, trimmed and upper-cased, picks which rate fills the PUR RATE column; blank means
        ' PURCHASERATE. In the stock fallback any other value is used directly as a field name of
        ' the stock query, so it must name one of the columns selected there, such as salerate or
        ' mrp.
        If FormName.Text32.text.ToString.Trim.Length > 0 Then
            _batchReqCheckSBTYPE = FormName.Text32.text.ToString.Trim.ToUpper
        Else
            _batchReqCheckSBTYPE = "PURCHASERATE"
        End If

        ' iss counts receipt rows across all data files; if it is still zero after the loop, the
        ' stock fallback runs.
        iss = 0
        Totalrecd = Nothing

        Batch = " " 'No batch has been specified
        Batch1 = " " 'No batch disc has been specified
        companyCount = 1
        k = 1
        Currentrec = 1

        'count of the other company data files
        Sds2 = Db.OpenRecordset("select count(*) as mx from  companylist", RecordsetTypeEnum.dbOpenDynaset)
        If Not IsDBNull(Sds2.Fields("mx").Value) Then
            companyCount = companyCount + Sds2.Fields("mx").Value
        End If
        Sds2.Close()

        sqlqry = String.Empty
        ' The data file names are read once, highest company number first, and consumed one per
        ' pass from k = 2 onward, so pass 2 uses the highest companyno.
        sqlqry = "select companylist.datafile from  companylist order by companyno desc"
        Sds1 = Db.OpenRecordset(sqlqry, RecordsetTypeEnum.dbOpenDynaset)
        If Sds1.RecordCount > 0 Then
            Sds1.MoveFirst()
        End If

        ' Pass 1 queries the open database Db; every later pass opens the next listed data file
        ' and queries that instead. Currentrec keeps counting across passes, so rows from all data
        ' files are appended to the same grid.
        Do Until k > companyCount
            If k = 1 Then
                'the current company uses the open database
            ElseIf k >= 2 Then
                ' The path is WArea followed by the datafile value plus the .accdb extension,
                ' opened non-exclusive and writable through the default DAO workspace with the
                ' D_pwd password.
                Product = Sds1.Fields("datafile").Value
                WArea3 = WArea + Product
                dbsp = DAODBEngine_definst.Workspaces(0).OpenDatabase(WArea3 & ".accdb", False, False, ";pwd=" & D_pwd)
                Batch1 = WArea3
                If Not Sds1.EOF Then
                    Sds1.MoveNext()
                End If
            End If

            ' mytemp is module-level and reused for each query; it is cleared before each pass so
            ' the new recordset replaces the previous one.
            If mytemp IsNot Nothing Then
                mytemp = Nothing
            End If

            If k >= 2 Then
                ' With btnAllSupp unchecked the rows are limited to this party: purchases by
                ' PURCHASE.PCODE, credit notes by the product's company field, and transfer-ins by
                ' TRANSFERIN.PCODE, each compared with the Text40 code. Checked, only the product
                ' filter remains, listing receipts from every supplier. The three parts are joined
                ' with UNION, which also drops duplicate rows.
                If FormName.btnAllSupp.checked = False Then
                    Squery = "Select purchasedetail.sno, purchasedetail.pno1,purchasedetail.batchno,purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.excise , purchasedetail.PRateWExcise,purchasedetail.purchaserate,  purchasedetail.mrp,'' as calon,purchasedetail.scheme,purchasedetail.discountper , purchasedetail.taxper,purchase.invno,purchase.sdate,purchase.invdate,stock.expdate as EXPDT, PARTY.PNAME,purchasedetail.actualrate, 'PURCHASE' as EntrySrc   from((purchasedetail inner join purchase on purchasedetail.sno = purchase.sno)  left outer join stock On purchasedetail.pno1= stock.pno1 And purchasedetail.batchno = stock.batchno)  Left Join PARTY ON PARTY.PCODE=PURCHASE.PCODE   where((purchasedetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        " And PURCHASE.PCODE = " &
                        LTrim(RTrim(Str(billinpartycode))) &
                        "))  Union select creditdetail.creditno as sno, creditdetail.pno1,creditdetail.batchno,creditdetail.quantity as qtybilled  , creditdetail.quantityfree as qtyfree,  creditdetail.excise,0 as PRateWExcise,stock.purchaserate as purchaserate , creditdetail.mrp,'' as calon,creditdetail.scheme,creditdetail.discountper,  creditdetail.taxtype as taxper,credit.creditno as invno , credit.creditdate as sdate,credit.creditdate as invdate,creditdetail.expdate as EXPDT , PARTY.PNAME,0 AS actualrate, 'CREDIT' as EntrySrc   from(((creditdetail inner join credit on creditdetail.creditno=credit.creditno) left join stock On creditdetail.pno1=stock.pno1 And  creditdetail.batchno=stock.batchno) left outer join product On creditdetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=CREDIT.PCODE  where creditdetail.pno1 =" &
                        ProdCode.ToString.Trim &
                        " And product.company=" &
                        billinpartycode.ToString.Trim &
                        " Union select transferindetail.sno as sno, transferindetail.pno1,transferindetail.batchno,transferindetail.qtybilled as qtybilled, transferindetail.qtyfree as qtyfree,transferindetail.excise,transferindetail.PRateWExcise,transferindetail.purchaserate, transferindetail.mrp,'' as calon,transferindetail.scheme,transferindetail.discountper,transferindetail.taxper,transferin.invno, transferin.sdate,transferin.invdate,transferindetail.expdate as EXPDT, PARTY.PNAME,transferindetail.actualrate, 'TRANSFERIN' as EntrySrc  from(((transferindetail inner join transferin on transferindetail.sno=transferin.sno) left join stock On transferindetail.pno1=stock.pno1 And  transferindetail.batchno=stock.batchno) left outer join product On transferindetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=TRANSFERIN.PCODE  where transferindetail.pno1 =" &
                        ProdCode.ToString.Trim &
                        " And transferin.pcode=" &
                        billinpartycode.ToString.Trim &
                        " "
                Else
                    Squery = "Select purchasedetail.sno, purchasedetail.pno1,purchasedetail.batchno,purchasedetail.qtybilled,purchasedetail.qtyfree,purchasedetail.excise , purchasedetail.PRateWExcise,purchasedetail.purchaserate,  purchasedetail.mrp,'' as calon,purchasedetail.scheme,purchasedetail.discountper , purchasedetail.taxper,purchase.invno,purchase.sdate,purchase.invdate,stock.expdate as EXPDT, PARTY.PNAME,purchasedetail.actualrate, 'PURCHASE' as EntrySrc   from((purchasedetail inner join purchase on purchasedetail.sno = purchase.sno)  left outer join stock On purchasedetail.pno1= stock.pno1 And purchasedetail.batchno = stock.batchno)  Left Join PARTY ON PARTY.PCODE=PURCHASE.PCODE   where((purchasedetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        ")) Union select creditdetail.creditno as sno, creditdetail.pno1,creditdetail.batchno,creditdetail.quantity as qtybilled  , creditdetail.quantityfree as qtyfree,  creditdetail.excise,0 as PRateWExcise,stock.purchaserate as purchaserate , creditdetail.mrp,'' as calon,creditdetail.scheme,creditdetail.discountper,  creditdetail.taxtype as taxper,credit.creditno as invno , credit.creditdate as sdate,credit.creditdate as invdate,creditdetail.expdate as EXPDT , PARTY.PNAME,0 AS actualrate, 'CREDIT' as EntrySrc   from(((creditdetail inner join credit on creditdetail.creditno=credit.creditno) left join stock On creditdetail.pno1=stock.pno1 And  creditdetail.batchno=stock.batchno) left outer join product On creditdetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=CREDIT.PCODE  where creditdetail.pno1 =" &
                        ProdCode.ToString.Trim &
                        " Union select transferindetail.sno as sno, transferindetail.pno1,transferindetail.batchno,transferindetail.qtybilled as qtybilled, transferindetail.qtyfree as qtyfree,transferindetail.excise,transferindetail.PRateWExcise,transferindetail.purchaserate, transferindetail.mrp,'' as calon,transferindetail.scheme,transferindetail.discountper,transferindetail.taxper,transferin.invno, transferin.sdate,transferin.invdate,transferindetail.expdate as EXPDT, PARTY.PNAME,transferindetail.actualrate, 'TRANSFERIN' as EntrySrc  from(((transferindetail inner join transferin on transferindetail.sno=transferin.sno) left join stock On transferindetail.pno1=stock.pno1 And  transferindetail.batchno=stock.batchno) left outer join product On transferindetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=TRANSFERIN.PCODE  where transferindetail.pno1 =" &
                        ProdCode.ToString.Trim &
                        " "
                End If
                ' Other data files are queried through the database opened for this pass.
                mytemp = dbsp.OpenRecordset(Squery, RecordsetTypeEnum.dbOpenDynaset)
            Else
                If FormName.btnAllSupp.checked = False Then
                    ' Same three-part query for the open database, but credit note and transfer-in
                    ' serials are prefixed with CRDT- and TIN- so they can be told apart from
                    ' purchase serials in the REC.NO column, and the party filter for purchases
                    ' goes through a subquery on purchase.sno.
                    Squery = "select purchasedetail.sno, purchasedetail.pno1,purchasedetail.batchno,purchasedetail.qtybilled,purchasedetail.qtyfree, purchasedetail.excise,purchasedetail.PRateWExcise,purchasedetail.purchaserate,purchasedetail.mrp,'' as calon,purchasedetail.scheme, purchasedetail.discountper,purchasedetail.taxper,purchase.invno,purchase.sdate,purchase.invdate,stock.expdate as EXPDT , PARTY.PNAME,purchasedetail.actualrate, 'PURCHASE' as EntrySrc  from  ((purchasedetail inner join purchase on purchasedetail.sno = purchase.sno)  left outer join stock on purchasedetail.pno1=stock.pno1  and purchasedetail.batchno=stock.batchno)  Left Join PARTY ON PARTY.PCODE=PURCHASE.PCODE   where ((purchasedetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        ")  and purchasedetail.sno in  (select purchase.sno from purchase where pcode=" &
                        LTrim(RTrim(Str(billinpartycode))) &
                        ")) Union select 'CRDT-'+ creditdetail.creditno as sno, creditdetail.pno1,creditdetail.batchno,creditdetail.quantity as qtybilled, creditdetail.quantityfree as qtyfree,creditdetail.excise,0 as PRateWExcise,stock.purchaserate as purchaserate,creditdetail.mrp,  '' as calon,creditdetail.scheme,creditdetail.discountper,creditdetail.taxtype as taxper,credit.creditno as invno,credit.creditdate as sdate,  credit.creditdate as invdate,creditdetail.expdate as EXPDT, PARTY.PNAME,0 AS actualrate, 'CREDIT' as EntrySrc  from((  (creditdetail inner join credit on creditdetail.creditno=credit.creditno)  left join stock on creditdetail.pno1 =stock.pno1 And creditdetail.batchno=stock.batchno)  left outer join product on creditdetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=CREDIT.PCODE  where creditdetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        " And product.company=" &
                        LTrim(RTrim(Str(billinpartycode))) &
                        " Union select 'TIN-'+ transferindetail.sno as sno, transferindetail.pno1,transferindetail.batchno,transferindetail.qtybilled as qtybilled, transferindetail.qtyfree as qtyfree,transferindetail.excise,transferindetail.PRateWExcise,transferindetail.purchaserate,transferindetail.mrp, '' as calon,transferindetail.scheme,transferindetail.discountper,transferindetail.taxper,transferin.invno as invno,transferin.sdate as sdate, transferin.invdate as invdate,transferindetail.expdate as EXPDT, PARTY.PNAME,transferindetail.actualrate, 'TRANSFERIN' as EntrySrc from((  (transferindetail inner join transferin on transferindetail.sno=transferin.sno)  left join stock on transferindetail.pno1 =stock.pno1 And transferindetail.batchno=stock.batchno)  left outer join product on transferindetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=TRANSFERIN.PCODE  where transferindetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        " And transferin.pcode=" &
                        LTrim(RTrim(Str(billinpartycode))) &
                        " "
                Else
                    Squery = "select purchasedetail.sno, purchasedetail.pno1,purchasedetail.batchno,purchasedetail.qtybilled,purchasedetail.qtyfree, purchasedetail.excise,purchasedetail.PRateWExcise,purchasedetail.purchaserate,purchasedetail.mrp,'' as calon,purchasedetail.scheme, purchasedetail.discountper,purchasedetail.taxper,purchase.invno,purchase.sdate,purchase.invdate,stock.expdate as EXPDT , PARTY.PNAME,purchasedetail.actualrate, 'PURCHASE' as EntrySrc  from  ((purchasedetail inner join purchase on purchasedetail.sno = purchase.sno)  left outer join stock on purchasedetail.pno1=stock.pno1  and purchasedetail.batchno=stock.batchno)  Left Join PARTY ON PARTY.PCODE=PURCHASE.PCODE   where ((purchasedetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        ")) Union select 'CRDT-'+ creditdetail.creditno as sno, creditdetail.pno1,creditdetail.batchno,creditdetail.quantity as qtybilled, creditdetail.quantityfree as qtyfree,creditdetail.excise,0 as PRateWExcise,stock.purchaserate as purchaserate,creditdetail.mrp,  '' as calon,creditdetail.scheme,creditdetail.discountper,creditdetail.taxtype as taxper,credit.creditno as invno,credit.creditdate as sdate,  credit.creditdate as invdate,creditdetail.expdate as EXPDT, PARTY.PNAME,0 AS actualrate, 'CREDIT' as EntrySrc  from((  (creditdetail inner join credit on creditdetail.creditno=credit.creditno)  left join stock on creditdetail.pno1 =stock.pno1 And creditdetail.batchno=stock.batchno)  left outer join product on creditdetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=CREDIT.PCODE  where creditdetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        " Union select 'TIN-'+ transferindetail.sno as sno, transferindetail.pno1,transferindetail.batchno,transferindetail.qtybilled as qtybilled, transferindetail.qtyfree as qtyfree,transferindetail.excise,transferindetail.PRateWExcise,transferindetail.purchaserate,transferindetail.mrp, '' as calon,transferindetail.scheme,transferindetail.discountper,transferindetail.taxper,transferin.invno as invno,transferin.sdate as sdate, transferin.invdate as invdate,transferindetail.expdate as EXPDT, PARTY.PNAME,transferindetail.actualrate, 'TRANSFERIN' as EntrySrc from((  (transferindetail inner join transferin on transferindetail.sno=transferin.sno)  left join stock on transferindetail.pno1 =stock.pno1 And transferindetail.batchno=stock.batchno)  left outer join product on transferindetail.pno1=product.pno1)  LEFT JOIN PARTY ON PARTY.PCODE=TRANSFERIN.PCODE  where transferindetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        " "
                End If
                mytemp = Db.OpenRecordset(Squery, RecordsetTypeEnum.dbOpenDynaset)
            End If

            If mytemp.RecordCount > 0 Then mytemp.MoveFirst()

            Itemcount = 0
            ' A dynaset's RecordCount reflects only the records visited so far, so it is used here
            ' as an emptiness test, not as a total.
            Itemcount = mytemp.RecordCount

            If Itemcount > 0 Then
                ' Any receipt row in any data file marks the list as receipt-sourced for the
                ' caller.
                asTempBatchSournce = True
                While Not mytemp.EOF

                    iss = iss + 1

                    counter = 0

                    With asFrmBatchList

                        .lblProductName.Text = CallingObject.Text
                        .lblProdCompany.Text = cmpName
                        .lblBillingOn.Text = billingOn

                        ' Columns 0 to 18 follow the header captions above. Each record is written
                        ' into row Currentrec, which is the spare blank row, before the grid grows
                        ' by one.
                        .asGrid.set_TextMatrix(Currentrec, 0, mytemp.Fields("pno1").Value.ToString.Trim)
                        .asGrid.set_TextMatrix(Currentrec, 1, mytemp.Fields("batchno").Value)
                        ' The expiry column is filled only when the useexpdate parameter is on;
                        ' UseDateInDMY picks a full day/month/year format, otherwise month/year
                        ' only.
                        If GetParameterDataTable("useexpdate", False, 0) = True Then .asGrid.set_TextMatrix(Currentrec, 2, Format$(mytemp.Fields("EXPDT").Value, If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))
                        .asGrid.set_TextMatrix(Currentrec, 3, mytemp.Fields("qtybilled").Value)
                        ' For multi-unit products the unit breakdown text is appended after the
                        ' billed quantity. The serial is passed without its prefix: transfer-ins
                        ' strip TIN-, other rows strip PUR-, and a CRDT- prefix is passed as it
                        ' is. The quantity cell then holds text, and the totals step later reads
                        ' only its leading number through Val.
                        If sectorId = 5 Or FormName.useMultiUnit = 1 Then
                            Dim multiUnit As New pmsClsMultiUnit_UC
                            Dim qtyInfo As String = String.Empty
                            If mytemp.Fields("EntrySrc").Value.ToString.Trim.ToUpper = "TRANSFERIN" Then
                                qtyInfo = multiUnit.getTabStripQtyInfoForReturnBrowserCDT_DBT(mytemp.Fields("pno1").Value, mytemp.Fields("batchno").Value, "IN", "1201", Replace(mytemp.Fields("sno").Value.ToString.Trim.ToUpper, "TIN-", ""))
                            Else
                                qtyInfo = multiUnit.getTabStripQtyInfoForReturnBrowserCDT_DBT(mytemp.Fields("pno1").Value, mytemp.Fields("batchno").Value, "PURCHASE", "2101", Replace(mytemp.Fields("sno").Value.ToString.Trim.ToUpper, "PUR-", ""))
                            End If
                            .asGrid.set_TextMatrix(Currentrec, 3, .asGrid.get_TextMatrix(Currentrec, 3) & qtyInfo)
                        End If
                        ' QTY IN STOCK comes from dm_getTotalPrdStock_BatchWise for this product
                        ' and batch, not from the receipt row.
                        .asGrid.set_TextMatrix(Currentrec, 4, dm_getTotalPrdStock_BatchWise(CInt(LTrim(RTrim(Str(mytemp.Fields("pno1").Value)))), mytemp.Fields("batchno").Value))
                        .asGrid.set_TextMatrix(Currentrec, 5, mytemp.Fields("qtyfree").Value)

                        'check by param whether to show pur. rate or pur. rate with excise
                        If _batchReqCheckSBTYPE = "PURCHASERATE" Then

                            'if excise is there then only add that in pur rate other wise not
                            If mytemp.Fields("excise").Value > 0 Then
                                ' In PURCHASERATE mode a row with excise above zero shows
                                ' PRateWExcise when that is positive, otherwise purchase rate plus
                                ' excise; rows without excise show the plain purchase rate.
                                ' Example: purchaserate 100, excise 8, PRateWExcise 0 gives 108.
                                ' Credit note rows carry PRateWExcise 0, so with excise they take
                                ' the sum.
                                If mytemp.Fields("PRateWExcise").Value > 0 Then
                                    .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("PRateWExcise").Value))
                                Else
                                    .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("purchaserate").Value + IIf(Not IsDBNull(mytemp.Fields("excise").Value), mytemp.Fields("excise").Value, 0)))
                                End If
                            Else
                                .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("purchaserate").Value))
                            End If

                        Else
                            ' For receipt rows any other rate mode still shows the plain purchase
                            ' rate; only the stock fallback reads the field named by the mode.
                            .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("purchaserate").Value))
                        End If

                        Currentcompanycode = mytemp.Fields("pno1").Value

                        ' Null batch and scheme values become empty strings before they are stored
                        ' in the grid.
                        If IsDBNull(mytemp.Fields("batchno").Value) = True Then
                            FieldBatchno = ""
                        Else
                            FieldBatchno = mytemp.Fields("batchno").Value
                        End If

                        If IsDBNull(mytemp.Fields("scheme").Value) Then
                            scm = ""
                        Else
                            scm = mytemp.Fields("scheme").Value
                        End If

                        ' The discount is rounded to two decimals through Format and converted
                        ' back to a number, so 7.5 becomes "7.50" and then 7.5 in the cell.
                        discount = CDbl(Format(Val(mytemp.Fields("discountper").Value), "########0.00")) : taxper2 = mytemp.Fields("taxper").Value.ToString.Trim

                        .asGrid.set_TextMatrix(Currentrec, 7, discount)
                        .asGrid.set_TextMatrix(Currentrec, 8, scm)
                        .asGrid.set_TextMatrix(Currentrec, 9, taxper2)
                        ' Sale and trade rate cells stay blank for receipt rows; with the built-in
                        ' layout those two columns are hidden whenever receipts are listed.
                        .asGrid.set_TextMatrix(Currentrec, 10, "")
                        .asGrid.set_TextMatrix(Currentrec, 11, "")
                        .asGrid.set_TextMatrix(Currentrec, 12, Format(mytemp.Fields("mrp").Value, "########0.00"))
                        .asGrid.set_TextMatrix(Currentrec, 13, mytemp.Fields("invno").Value.ToString.Trim)
                        .asGrid.set_TextMatrix(Currentrec, 14, Format(mytemp.Fields("invdate").Value, "dd/MM/yy"))
                        ' REC.NO keeps the serial exactly as the query returned it, including any
                        ' CRDT- or TIN- prefix from the open database.
                        .asGrid.set_TextMatrix(Currentrec, 15, mytemp.Fields("sno").Value.ToString.Trim)
                        .asGrid.set_TextMatrix(Currentrec, 16, Format(mytemp.Fields("sdate").Value, "dd/MM/yy"))
                        .asGrid.set_TextMatrix(Currentrec, 17, mytemp.Fields("PNAME").Value.ToString.Trim)
                        .asGrid.set_TextMatrix(Currentrec, 18, Format(mytemp.Fields("actualrate").Value, "########0.00"))
                        ' Growing the grid after each write keeps one spare blank row below the
                        ' last record; the empty-list check, the totals count and the final row
                        ' removal all depend on it.
                        .asGrid.Rows = .asGrid.Rows + 1
                        Currentrec = Currentrec + 1

                        If mytemp.EOF Then Exit While
                    End With
                    mytemp.MoveNext()

                End While
            End If

            mytemp.Close()

            k = k + 1
        Loop

        ' The companylist recordset is closed only after every pass has read its data file name.
        Sds1.Close()

        Ssql = String.Empty
        sp = String.Empty

        'nothing received from the party: show the current stock
        If iss = 0 Then
            ' Runs only when no receipt row was found in any data file. Each stock batch of the
            ' product is listed, joined to product for its purchase tax; the receipt-only columns
            ' are left blank or looked up per batch below.
            Ssql = "select ST.pno1,ST.batchno,ST.expdate,ST.quantity,ST.purchaserate, PURTAXRETAIL, ST.PRateWExcise,ST.excise,ST.scheme,ST.discount,ST.salerate,ST.traderate,ST.mrp,ST.instrate,ST.netrate,ST.msrrate,product.purchasetax from  stock as ST left outer join product on ST.pno1=product.pno1 where ST.pno1 =" & LTrim(RTrim(Str(ProdCode)))
            mytemp = Db.OpenRecordset(Ssql, RecordsetTypeEnum.dbOpenDynaset)
            ' The party's state code is compared with the company row's state code to choose the
            ' tax plan: equal codes take product.purchasetax, different codes take PURTAXRETAIL.
            Spr = Db.OpenRecordset("select * from party where pcode=" & billinpartycode.ToString.Trim & " ", RecordsetTypeEnum.dbOpenDynaset)
            Scomp = Db.OpenRecordset("select * from company")
            FsestateCode = Spr.Fields("statecode").Value
            TsestateCode = Scomp.Fields("statecode").Value

            checknodata = mytemp.RecordCount
            If checknodata > 0 Then
                ' Stock rows mean the list is not receipt-sourced, so the caller's flag is
                ' cleared; with no stock rows it keeps its incoming value.
                asTempBatchSournce = False
            End If

            If mytemp.RecordCount > 0 Then mytemp.MoveFirst()

            Itemcount = 0
            Currentrec = 1

            If mytemp.RecordCount > 0 Then mytemp.MoveFirst()

            While Not mytemp.EOF

                counter = 0

                With asFrmBatchList
                    .lblProductName.Text = CallingObject.Text
                    .lblProdCompany.Text = cmpName
                    .lblBillingOn.Text = billingOn

                    .asGrid.set_TextMatrix(Currentrec, 0, mytemp.Fields("pno1").Value.ToString.Trim)
                    .asGrid.set_TextMatrix(Currentrec, 1, mytemp.Fields("batchno").Value)
                    If GetParameterDataTable("useexpdate", False, 0) = True Then .asGrid.set_TextMatrix(Currentrec, 2, Format$(mytemp.Fields("expdate").Value, If(UseDateInDMY = True, "dd/MM/yyyy", "MM/yyyy")))

                    .asGrid.set_TextMatrix(Currentrec, 3, Format$(mytemp.Fields("quantity").Value, "########0.0##"))
                    ' Here the multi-unit switch is the global useMultiUnitGlb, and the unit text
                    ' comes from getTabStripQtyInfoForBatchBrowser keyed by batch number only.
                    If sectorId = 5 Or useMultiUnitGlb = 1 Then .asGrid.set_TextMatrix(Currentrec, 3, .asGrid.get_TextMatrix(Currentrec, 3) & getTabStripQtyInfoForBatchBrowser(mytemp.Fields("batchno").Value))
                    .asGrid.set_TextMatrix(Currentrec, 4, "")
                    .asGrid.set_TextMatrix(Currentrec, 5, "")

                    'check by param whether to show pur. rate or pur. rate with excise
                    If _batchReqCheckSBTYPE = "PURCHASERATE" Then
                        ' In stock mode the test is on purchaserate: a positive purchase rate
                        ' shows PRateWExcise when that is positive, otherwise purchase rate plus
                        ' excise with a null excise counted as 0. Example: purchaserate 50, excise
                        ' null, PRateWExcise 0 gives 50.
                        If mytemp.Fields("purchaserate").Value > 0 Then
                            If mytemp.Fields("PRateWExcise").Value > 0 Then
                                .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("PRateWExcise").Value))
                            Else
                                .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("purchaserate").Value + IIf(IsDBNull(mytemp.Fields("excise").Value), 0, mytemp.Fields("excise").Value)))
                            End If
                        Else
                            .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields("purchaserate").Value))
                        End If

                    Else
                        ' Any other mode reads the stock field whose name equals the mode text;
                        ' for example SALERATE puts the sale rate into the PUR RATE column.
                        .asGrid.set_TextMatrix(Currentrec, 6, DecimalUpto24Num(mytemp.Fields(_batchReqCheckSBTYPE).Value))
                    End If

                    Currentcompanycode = mytemp.Fields("pno1").Value
                    FieldBatchno = mytemp.Fields("batchno").Value

                    scm = mytemp.Fields("scheme").Value : discount = CDbl(Format(Val(mytemp.Fields("discount").Value), "########0.00"))
                    ' The tax plan column gets purchasetax for a same-state party and PURTAXRETAIL
                    ' otherwise, as decided from the two state codes read above.
                    If FsestateCode = TsestateCode Then
                        taxper2 = mytemp.Fields("purchasetax").Value.ToString.Trim
                    Else
                        taxper2 = mytemp.Fields("PURTAXRETAIL").Value.ToString.Trim
                    End If
                    .asGrid.set_TextMatrix(Currentrec, 7, discount)
                    .asGrid.set_TextMatrix(Currentrec, 8, scm)
                    .asGrid.set_TextMatrix(Currentrec, 9, taxper2)

                    .asGrid.set_TextMatrix(Currentrec, 10, DecimalUpto24Num(mytemp.Fields("salerate").Value))
                    .asGrid.set_TextMatrix(Currentrec, 11, DecimalUpto24Num(mytemp.Fields("traderate").Value))
                    .asGrid.set_TextMatrix(Currentrec, 12, Format(Val(mytemp.Fields("mrp").Value), "########0.00"))

                    .asGrid.set_TextMatrix(Currentrec, 13, "")
                    .asGrid.set_TextMatrix(Currentrec, 14, "")

                    'last receipt of this batch
                    sp = "select top 1 q1.invno,q1.sdate,q1.invdate,q1.sno,q1.pname from ( select purchase.invno as invno,purchase.sdate as sdate,purchase.invdate as invdate,purchase.sno as sno,party.pname as pname  from  ((purchasedetail inner join purchase on purchasedetail.sno = purchase.sno)  Left Join PARTY ON PARTY.PCODE=PURCHASE.PCODE)   where (purchasedetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        ") And purchasedetail.batchno='" &
                        Replace(FieldBatchno.Trim, "'", "''") &
                        "'  union all  select transferin.invno as invno,transferin.sdate as sdate,transferin.invdate as invdate,'TIN-' + transferin.sno as sno,party.pname as pname  from  ((transferindetail inner join transferin on transferindetail.sno = transferin.sno)  Left Join PARTY ON PARTY.PCODE=TRANSFERIN.PCODE)   where (transferindetail.pno1 =" &
                        LTrim(RTrim(Str(ProdCode))) &
                        ") And transferindetail.batchno='" &
                        Replace(FieldBatchno.Trim, "'", "''") &
                        "'  ) as q1 order by q1.sdate desc,q1.invdate desc"

                    ' Finds the latest receipt of this batch: purchases and transfer-ins
                    ' (transfer-in serials prefixed TIN-) are combined and sorted by sdate then
                    ' invdate, newest first, and only the top row is used. Single quotes in the
                    ' batch number are doubled so the literal stays intact. One such query runs
                    ' for every listed batch.
                    Dim rec00 As Recordset = Db.OpenRecordset(sp, RecordsetTypeEnum.dbOpenDynaset)

                    ' A blank serial marks a batch with no recorded receipt; it is labeled Opening
                    ' with empty receipt number and date.
                    If rec00.Fields("sno").Value.ToString.Trim = "" Then
                        .asGrid.set_TextMatrix(Currentrec, 15, "")

                        .asGrid.set_TextMatrix(Currentrec, 16, "")

                        .asGrid.set_TextMatrix(Currentrec, 17, "Opening")

                    Else
                        .asGrid.set_TextMatrix(Currentrec, 15, rec00.Fields("sno").Value.ToString.Trim)

                        .asGrid.set_TextMatrix(Currentrec, 16, Format(rec00.Fields("sdate").Value, "dd/MM/yy"))

                        .asGrid.set_TextMatrix(Currentrec, 17, rec00.Fields("PNAME").Value.ToString.Trim)
                    End If

                    .asGrid.Rows = .asGrid.Rows + 1

                    Currentrec = Currentrec + 1

                    mytemp.MoveNext()

                    If mytemp.EOF Then Exit While

                End With
            End While

            mytemp.Close()
        End If

        ' The font string needs at least six semicolon parts; the sixth is the mode, where 0
        ' styles header and body, 1 the body only, and any other value the header only.
        ComponentOfStringForBatchBrowsing = Split(cstmm_gridFontString, ";")
        gridFontName = ComponentOfStringForBatchBrowsing(0)
        gridFontSize = ComponentOfStringForBatchBrowsing(1)
        gridFontBold = ComponentOfStringForBatchBrowsing(2)
        gridFontItalic = ComponentOfStringForBatchBrowsing(3)
        gridFontColor = ComponentOfStringForBatchBrowsing(4)
        gridFontMultipleForDefaultColorWidth = Val(ComponentOfStringForBatchBrowsing(5))

        vll = String.Empty
        vla = String.Empty
        vlb = String.Empty

        With asFrmBatchList

            'Call methods to draw grid and fill values
            For rkgrd_mrow = 0 To .asGrid.Cols - 1
                ' Every column starts hidden at width zero; only columns listed by the layout get
                ' a width back, so any column beyond the layout's count stays hidden. With the
                ' built-in layout column 18 (ORG. RATE) keeps width zero.
                .asGrid.set_ColWidth(rkgrd_mrow, 0)
            Next

            If tempDBTbatchList <> "" Then

                ' Saves the header captions before the layout overwrites them.
                ReDim oldBatchListGridValue(.asGrid.Cols - 1)

                For cValue_ = 0 To .asGrid.Cols - 1
                    oldBatchListGridValue(cValue_) = .asGrid.get_TextMatrix(0, cValue_)
                Next

                'user defined widths, alignments and captions
                For rkgrd_mcol = 0 To UBound(stringAllAfterSplit)
                    ' Each configured column gets its width times 125, its alignment code as given
                    ' and its layout caption, all by position. Example: the built-in first width 8
                    ' gives 1000 and the batch column's 12 gives 1500. idx holds the field number
                    ' parsed from the tag.
                    idx = Val(stringAllAfterSplit(rkgrd_mcol))
                    .asGrid.set_ColWidth(rkgrd_mcol, VisibleColumnsWidth(rkgrd_mcol) * 125)
                    .asGrid.set_ColAlignment(rkgrd_mcol, VisibleColumnsTextAlignment(rkgrd_mcol))
                    .asGrid.set_TextMatrix(0, rkgrd_mcol, VisibleColumnsCaption(rkgrd_mcol))
                Next

                .asGrid.ColAlignmentFixed = 1
            End If

            ' Only for the built-in layout: after the stock fallback, INV NO, DATE, QTY IN STOCK
            ' and FREE shrink to width 1 because those cells are blank; when receipts were listed,
            ' SALE RATE and TRADE RATE go to zero.
            If isDBTList_Defaults = True Then
                If iss = 0 Then
                    .asGrid.set_ColWidth(13, 1)
                    .asGrid.set_ColWidth(14, 1)
                    .asGrid.set_ColWidth(4, 1)
                    .asGrid.set_ColWidth(5, 1)
                Else

                    .asGrid.set_ColWidth(10, 0)
                    .asGrid.set_ColWidth(11, 0)

                End If
            End If

            'Here we have defined the position of the batch list window according to the calling textbox.
            GetWindowRect(CallingObject.Handle.ToInt32, lpRectwindow)

            ' The list is placed at the calling text box's screen rectangle, top-left to top-left.
            ' If that would run past the right or bottom of the primary screen, compared after
            ' VB6.PixelsToTwipsX/Y, the form is shifted so its right edge meets the box's right
            ' edge, or its bottom meets the box's bottom.
            Y1 = lpRectwindow.Top
            X1 = lpRectwindow.Left

            Yv2 = lpRectwindow.bottom
            rectleft2 = lpRectwindow.Right

            CurrentWidth1 = asFrmBatchList.Width + X1
            CurrentHeight1 = asFrmBatchList.Height + Y1

            If CurrentWidth1 > VB6.PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) Then
                X1 = rectleft2 - asFrmBatchList.Width
            End If

            If CurrentHeight1 > VB6.PixelsToTwipsY(Screen.PrimaryScreen.Bounds.Height) Then
                Y1 = Yv2 - asFrmBatchList.Height
            End If
            asFrmBatchList.Top = Y1 : asFrmBatchList.Left = X1

            ' Grid height follows the batch count in lblBatches: below 6 uses the base sizes, 6 to
            ' 9 add a step per batch over 5, and 10 or more use the largest fixed size. The frames
            ' below the grid are moved under it and the form height is fitted to them.
            If Val(.lblBatches.Text) < 6 Then
                .Frame1.Height = 147
                .Shape2(4).Height = 147
                .asGrid.Height = 140
                .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Height = .Frame3.Top + .Frame3.Height + 6.66
            ElseIf Val(.lblBatches.Text) > 5 And Val(.lblBatches.Text) < 10 Then

                ' Example: 7 batches give defaultQty 2 and totalQtyHeightP 550, and 550 / 15 =
                ' 36.67 is added, so Frame1 becomes about 183.67 and the grid about 176.67.
                defaultQty = Val(.lblBatches.Text) - 5

                totalQtyHeightP = defaultQty * 275

                .Frame1.Height = 147 + (totalQtyHeightP / 15)
                .Shape2(4).Height = 147 + (totalQtyHeightP / 15)
                .asGrid.Height = 140 + (totalQtyHeightP / 15)
                .Frame3.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame4.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame5.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Frame6.Top = .Frame1.Top + .Frame1.Height + 3.33
                .Height = .Frame3.Top + .Frame3.Height + 7

            Else

                .Frame1.Height = 234
                .Shape2(4).Height = 234
                .asGrid.Height = 227
                .Frame3.Top = .Frame1.Top + .Frame1.Height + 3
                .Frame4.Top = .Frame1.Top + .Frame1.Height + 3
                .Frame5.Top = .Frame1.Top + .Frame1.Height + 3
                .Frame6.Top = .Frame1.Top + .Frame1.Height + 3
                .Height = .Frame3.Top + .Frame3.Height + 7

            End If

            ' Rows equal to 2 means only the header and the spare row exist, so no data row was
            ' written; cbEscaped is pre-checked so the empty list is treated as a cancel once the
            ' dialog returns.
            If .asGrid.Rows = 2 Then
                .cbEscaped.Checked = True
            End If

            'batch list text size, style and color
            If gridFontMultipleForDefaultColorWidth = 0 Then

                ' A size that is not positive falls back to 9.75. Bold takes precedence: when both
                ' bold and italic are 1, only bold is applied. The color text goes through
                ' ColorTranslator.FromHtml and is applied only when not blank.
                .asGrid.FontFixed = New System.Drawing.Font(gridFontName, IIf(Val(gridFontSize) > 0, Val(gridFontSize), 9.75))
                If Val(gridFontBold) = 1 Then
                    .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Bold)
                Else
                    If Val(gridFontItalic) = 1 Then
                        .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Italic)
                    Else
                        .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Regular)
                    End If
                End If

                If gridFontColor.Trim <> "" Then .asGrid.ForeColorFixed = ColorTranslator.FromHtml(gridFontColor)

                ' Mode 0 continues here by giving the body cells the same font, style and color as
                ' the header.
                .asGrid.Font = New System.Drawing.Font(gridFontName, IIf(Val(gridFontSize) > 0, Val(gridFontSize), 9.75))
                If Val(gridFontBold) = 1 Then
                    .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Bold)
                Else
                    If Val(gridFontItalic) = 1 Then
                        .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Italic)
                    Else
                        .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Regular)
                    End If
                End If

                If gridFontColor.Trim <> "" Then .asGrid.ForeColor = ColorTranslator.FromHtml(gridFontColor)
            Else
                If gridFontMultipleForDefaultColorWidth = 1 Then

                    ' Mode 1, the default, styles only the body cells; the fixed header keeps its
                    ' current font.
                    .asGrid.Font = New System.Drawing.Font(gridFontName, IIf(Val(gridFontSize) > 0, Val(gridFontSize), 9.75))
                    If Val(gridFontBold) = 1 Then
                        .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Bold)
                    Else
                        If Val(gridFontItalic) = 1 Then
                            .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Italic)
                        Else
                            .asGrid.Font = New System.Drawing.Font(.asGrid.Font, FontStyle.Regular)
                        End If
                    End If

                    If gridFontColor.Trim <> "" Then .asGrid.ForeColor = ColorTranslator.FromHtml(gridFontColor)

                Else
                    ' Any mode other than 0 or 1 styles only the fixed header row.
                    .asGrid.FontFixed = New System.Drawing.Font(gridFontName, IIf(Val(gridFontSize) > 0, Val(gridFontSize), 9.75))
                    If Val(gridFontBold) = 1 Then
                        .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Bold)
                    Else
                        If Val(gridFontItalic) = 1 Then
                            .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Italic)
                        Else
                            .asGrid.FontFixed = New System.Drawing.Font(.asGrid.FontFixed, FontStyle.Regular)
                        End If
                    End If

                    If gridFontColor.Trim <> "" Then .asGrid.ForeColorFixed = ColorTranslator.FromHtml(gridFontColor)
                End If

            End If

            'total quantity and number of batches
            For index = 0 To 16
                ' The quantity column is found by caption among columns 0 to 16, so a layout that
                ' renames it or places it past 16 leaves the total at 0. Every row is summed with
                ' Val, which reads the header and the spare row as 0 and only the leading number
                ' of a multi-unit cell.
                If UCase(.asGrid.get_TextMatrix(0, index)) = "QUANTITY" Then

                    For Ix = 0 To .asGrid.Rows - 1
                        totalqty += Val(.asGrid.get_TextMatrix(Ix, index))
                        tmj = tmj + 1
                    Next Ix
                    Exit For

                End If
            Next

            ' tmj counted every grid row, including the header and the spare row, so 2 is
            ' subtracted. Example: 3 records make 5 rows, giving 3 batches. When no quantity
            ' caption is found, tmj stays 0 and the label shows -2.
            .lblBatches.Text = tmj - 2
            .lblToQty.Text = totalqty

            ' Drops the spare blank row so only the header and data rows are shown.
            .asGrid.Rows = .asGrid.Rows - 1

            .SendToBack()
            .asGrid.Focus()
            ' ShowDialog blocks until the list is closed or hidden; the grid's current row and
            ' cbEscaped are read only after it returns.
            .ShowDialog()

            ' Cancel path: focus goes to ObjectToBeFocusedAfterRejectWindow and none of the
            ' caller's fields are touched.
            If .cbEscaped.Checked = True Then
                isUserClickedEscape = True

                ObjectToBeFocusedAfterRejectWindow.Focus()

                asFrmBatchList.Close()
            Else

                ' Pick path: the grid's current row is the chosen batch. DoEvents lets pending
                ' window messages run before the grid is read.
                rkgrd_mrow = .asGrid.Row
                rkgrd_mcol = .asGrid.Col

                System.Windows.Forms.Application.DoEvents()

                ' Batch, expiry and tax plan are located by caption among columns 0 to 16, so they
                ' work with a reordered layout; a missing caption leaves the value empty.
                For index = 0 To 16
                    If UCase(.asGrid.get_TextMatrix(0, index)) = UCase(batchName()) Then
                        vll = .asGrid.get_TextMatrix(rkgrd_mrow, index)
                        Exit For
                    End If
                Next index

                'for expdt
                For index = 0 To 16
                    If UCase(.asGrid.get_TextMatrix(0, index)) = "EXP DATE" Then
                        vla = .asGrid.get_TextMatrix(rkgrd_mrow, index)
                        Exit For
                    End If
                Next index

                'for taxplan
                For index = 0 To 16
                    If UCase(.asGrid.get_TextMatrix(0, index)) = "TAX PLAN" Then
                        vlb = Trim(.asGrid.get_TextMatrix(rkgrd_mrow, index))
                        Exit For
                    End If
                Next index

                ' Column 0 is forced as current, so the block below always runs. It copies by
                ' fixed column index and checks each header caption first, so a stored layout that
                ' renames a column stops that field from being copied.
                rkgrd_mcol = 0
                .asGrid.Col = rkgrd_mcol
                rkgrd_mrow = .asGrid.Row

                If rkgrd_mcol = 0 Then
                    bname = Val(.asGrid.get_TextMatrix(rkgrd_mrow, 0))
                    FormName.Text13.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 1)
                    ' PUR RATE fills Text10; when Text35 reads Price Diff. the same rate also goes
                    ' to Text9.
                    If .asGrid.get_TextMatrix(0, 6) = "PUR RATE" Then
                        FormName.Text10.Text = DecimalUpto24Num(.asGrid.get_TextMatrix(rkgrd_mrow, 6))
                        If FormName.Text35.Text = "Price Diff." Then
                            FormName.Text9.Text = DecimalUpto24Num(.asGrid.get_TextMatrix(rkgrd_mrow, 6))
                        End If
                    End If
                    If .asGrid.get_TextMatrix(0, 2) = "EXP DATE" Then FormName.Text12.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 2)

                    'displaying mrp
                    If .asGrid.get_TextMatrix(0, 12) = "MRP" Then FormName.Text21.Text = Format(Val(.asGrid.get_TextMatrix(rkgrd_mrow, 12)), "########0.00")

                    If .asGrid.get_TextMatrix(0, 8) = "SCHEME" Then
                        FormName.Text11.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 8)
                    End If
                    If .asGrid.get_TextMatrix(0, 7) = "DISCOUNT" Then
                        FormName.Text14.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 7)
                    End If

                    ' Text37 first takes the tax plan found by caption, is then overwritten from
                    ' column 9 when its caption is TAX PLAN, and is finally set back to the
                    ' caption-found value, so the caption search decides the result.
                    FormName.text37.text = Trim(vlb)

                    If .asGrid.get_TextMatrix(0, 9) = "TAX PLAN" Then
                        FormName.Text37.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 9)
                    End If

                    ' INV NO at column 13 also gates the original rate copied from column 18 into
                    ' txtOrgRate.
                    If .asGrid.get_TextMatrix(0, 13) = "INV NO" Then
                        FormName.Text29.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 13)
                        FormName.txtOrgRate.Text = .asGrid.get_TextMatrix(rkgrd_mrow, 18)
                    End If

                    If .asGrid.get_TextMatrix(0, 14) = "DATE" Then
                        ' Column 14 was written as dd/MM/yy; CDate reads it back and the box gets
                        ' a four-digit year. A blank cell, as after the stock fallback, fails the
                        ' conversion and the error handler leaves MaskEdBox1 as it was.
                        FormName.MaskEdBox1.Text = Format(CDate(.asGrid.get_TextMatrix(rkgrd_mrow, 14)), "dd/MM/yyyy")
                    End If

                    FormName.text37.text = Trim(vlb)

                End If

                ' Forms other than Form1300 hide lbldisQty when it is blank; Form1300 skips this
                ' step.
                If TypeOf FormName Is Form1300 Then

                Else
                    If Trim(FormName.lbldisQty.Text) = "" Then
                        FormName.lbldisQty.Visible = False
                    End If
                End If

                If isUserClickedEscape Then

                Else

                    ' isUserClickedEscape is set only on the cancel path, so on this path focus
                    ' always moves to ObjectToBeFocused.
                    ObjectToBeFocused.Focus()
                End If

                ' Clears the search text on the shared form so the next call starts without it.
                .lblSearchedText.Text = ""
            End If

        End With

        ' The shared form is closed on both paths before the locals are reset.
        asFrmBatchList.Close()

        ' Each local is set to Nothing, which leaves value types at zero or False and strings and
        ' objects unset.
        bname = Nothing
        Ix = Nothing
        index = Nothing
        oldBatchListGridValue = Nothing
        CurrentSate = Nothing
        checknodata = Nothing
        taxper2 = Nothing
        discount = Nothing
        scm = Nothing
        counter = Nothing
        Itemcount = Nothing
        Product = Nothing
        Currentrec = Nothing
        k = Nothing
        companyCount = Nothing
        Batch1 = Nothing
        Batch = Nothing
        Totalrecd = Nothing
        iss = Nothing
        _batchReqCheckSBTYPE = Nothing
        PartyName = Nothing
        Squery = Nothing
        rkgrd_mrow = Nothing
        stringAllAfterSplit = Nothing
        VisibleColumnsCaption = Nothing
        VisibleColumnsWidth = Nothing
        VisibleColumnsTextAlignment = Nothing
        VisibleColumnsName = Nothing
        dnvalue = Nothing
        isUserClickedEscape = Nothing
        tempDBTbatchList = Nothing
        isDBTList_Defaults = Nothing
        isDBTList_UserDefined = Nothing
        cstmm_gridFontString = Nothing
        gridFontName = Nothing
        gridFontSize = Nothing
        gridFontBold = Nothing
        gridFontItalic = Nothing
        gridFontColor = Nothing
        gridFontMultipleForDefaultColorWidth = Nothing
        asFld_FirstPart = Nothing
        separatedValue = Nothing
        Currentcompanycode = Nothing
        FieldBatchno = Nothing
        billinpartycode = Nothing
        ProdCode = Nothing
        Sds1 = Nothing
        Sds2 = Nothing
        Sds3 = Nothing
        ProductName = Nothing
        dbsp = Nothing
        WArea3 = Nothing
        Ssql = Nothing
        FsestateCode = Nothing
        TsestateCode = Nothing
        Scomp = Nothing
        Spr = Nothing
        ComponentOfStringForBatchBrowsing = Nothing
        purchrate = Nothing
        idx = Nothing
        rkgrd_mcol = Nothing
        cValue_ = Nothing
        Y1 = Nothing
        X1 = Nothing
        Yv2 = Nothing
        rectleft2 = Nothing
        CurrentWidth1 = Nothing
        CurrentHeight1 = Nothing
        defaultQty = Nothing
        totalQtyHeightP = Nothing
        totalqty = Nothing
        tmj = Nothing
        vll = Nothing
        vla = Nothing
        vlb = Nothing
        netrate = Nothing
    End Sub

End Module
