' Builds a near-expiry stock report in myform.MSHFlexGrid1. It takes a date range and asks,
' through the SK_FrmCusparty selection dialog, for parties, companies, expiry months, an optional
' composition filter and a supplier-only switch. It reads positive stock for the chosen companies
' and months from the main database. It traces each batch back to a purchase, transfer-in or
' opening record, first in the main database and then in every data file listed in companylist
' that exists on disk. That lookup uses either preloaded dictionaries (fast mode) or repeated
' recordset Find calls. Rows are written with a hidden sort key, sorted, then regrouped with
' supplier and company headers, totals and spacer rows, and the helper columns are cut away before
' the form is shown and logged.
Imports ADODB

Partial Module Module2

    Sub SK_StockExpiryReport(ByVal myform As Object, Optional ByVal Sk_StockQtyType As Long = 0, Optional ByVal pmsUseFastMode As Boolean = False)

        ' Any statement that fails is skipped and the next one runs, so a failed step leaves its
        ' variables with their earlier values rather than stopping the report.
        On Error Resume Next
        Dim st As String = String.Empty
        ' The grid is emptied before any dialog is shown, so an early Exit Sub leaves the form
        ' with no old rows or columns.
        myform.MSHFlexGrid1.rows = 0
        myform.MSHFlexGrid1.set_Cols(0)
        Dim Rname As String = String.Empty
        Dim Qcomp As String = String.Empty
        Dim Fmname As Object
        Dim Fmcap As Object
        Dim j As Object
        Dim g As Object
        Dim h As Object
        Dim NearExpirydays As Long
        Dim Fm As Object

        Fm = myform

        Dim MyConn As ADODB.Connection
        MyConn = New ADODB.Connection
        Dim MyRecordset3 As New ADODB.Recordset
        Dim vconnection() As ADODB.Connection
        Dim vrecordset() As ADODB.Recordset
        Dim nearExpirybatchInfo As Dictionary(Of String, Object()) = Nothing
        Dim nearExpiryproductInfo As Dictionary(Of String, Object()) = Nothing
        Dim nearExpirybatchInfoTbl As Dictionary(Of String, Object()) = Nothing
        Dim nearExpiryproductInfoTbl As Dictionary(Of String, Object()) = Nothing
        ' This one connection serves the parameter read, both selection dialogs, the receipt
        ' lookup query and the stock query, and it is closed only after the main row loop.
        MyConn.Open(pms.ADOStrcnn)
        Dim recpar As ADODB.Recordset
        recpar = Nothing
        recpar = New ADODB.Recordset
        ' Only the current (first) row of Parameter is read, and a null NearExpirydays becomes 0.
        recpar.Open("Select * From Parameter", MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        If Not IsDBNull(recpar.Fields("NearExpirydays").Value) Then
            NearExpirydays = recpar.Fields("NearExpirydays").Value
        Else
            NearExpirydays = 0
        End If
        If Not IsNothing(recpar) Then
            If recpar.State = 1 Then recpar.Close()
            recpar = Nothing
        End If
        ' When the universal report date is off, the range dialog always appears. Otherwise it
        ' appears only if either stored date is not a date or equals the midnight-only value
        ' "12:00:00 AM". A dialog result of 5 abandons the report.
        If pms.UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 2, "report.date-range", "") = 5 Then
                Exit Sub
            End If
        Else
            If IsDate(pms.cdt1) = False Or pms.cdt1 = "12:00:00 AM" Or IsDate(pms.cdt2) = False Or pms.cdt2 = "12:00:00 AM" Then
                If Get_Dialog(0, 0, 0, 2, "report.date-range", "") = 5 Then
                    Exit Sub
                End If
            End If
        End If
        Dim fdt1 As Object
        Dim fdt2 As Object
        fdt1 = Format(pms.cdt1, "MM/dd/yyyy")
        fdt2 = Format(pms.cdt2, "MM/dd/yyyy")


        Fmname = MyConn.Properties("Jet OLEDB:System database").Value
        Fmcap = MyConn.Properties("Jet OLEDB:Database Password").Value
        Dim Sql1 As Object
        Dim Sql2 As Object
        ' Sql1 lists every party, while Sql2 lists only parties that appear as the company of at
        ' least one product, once each.
        Sql1 = "Select party.pname,party.pcode From Party  Order By Pname"
        Sql2 = "Select Distinct Party.Pname As Company,party.pcode From  Product INNER JOIN Party On Product.Company = Party.Pcode Order By Party.Pname"
        Dim Qsupp As String = String.Empty
        Dim Temp352 As String = String.Empty
        Dim tmon As Object
        Dim tyear As Object
        ' The month list starts on day 1 of the start date's month, so a range beginning mid-month
        ' still includes that month.
        tmon = Format(pms.cdt1, "MM")
        tyear = Format(pms.cdt1, "yyyy")
        Dim sdt As Object
        Dim edt As Object
        sdt = DateSerial(tyear, tmon, 1)
        edt = Format(pms.cdt2, "dd/MM/yyyy")
        ' One "MMM yy" entry is added per month start up to the end date. For example, a range
        ' from mid-January to early March gives "Jan yy,Feb yy,Mar yy" with the two-digit year
        ' filled in. These become the rows of the month list in the dialog.
        While Not (CDate(sdt) > CDate(edt))
            Dim mstr As Object
            mstr = Format(CDate(sdt), "MMM yy")
            If Temp352 = "" Then
                Temp352 = mstr
            Else
                Temp352 = Temp352 & "," & mstr
            End If
            sdt = DateAdd("m", 1, CDate(sdt))
        End While
        Rname = "Select Party Company Wise Report"

        Dim ans As String = String.Empty

        ' This option list fills the fourth list of the dialog. Further down, the code checks row
        ' 2 of that grid to decide whether the composition dialog is shown.
        ans = "|SL|All,Composition wise"

        ' The dialog is filled with four lists: parties (read back from MSHFlexGrid1, column 2),
        ' companies (MSHFlexGrid2, pcode in column 3), the month entries built above
        ' (MSHFlexGrid3) and the composition option (MSHFlexGrid4). Ticks are read from column 1
        ' of each grid as the value 1.
        Call Sk_ModCusparty.Sk_LoadCusparty(Sql1, 0, "PARTY NAME,PARTY PCODE", "3000,2000", "1,1", 1, MyConn, 0, "", "", Sql2, 0, "COMPANY,COMPANY PCODE", "3000,2000", "1,1", 1, MyConn, Temp352, 1, "MONTH", ",2000", "1", 1, MyConn, ans, 1, "COMPOSITION", "3000", "1", 2, MyConn, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Rname, "")
        Dim r As Object
        Dim qwert As Object
        qwert = 0
        ' An unchecked cbCheckReject closes the dialog. A grid with only its header row (Rows = 1)
        ' means there is nothing to choose from, so the report stops.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close()
        End If
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Sub
        End If
        If SK_FrmCusparty.MSHFlexGrid2.Rows = 1 Then
            Exit Sub
        End If
        Dim Str41 As Object
        Str41 = 0
        ' Str41 becomes 5 if at least one party row is ticked. The next loop then takes only
        ' ticked rows; with no ticks, every row is taken.
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 1) = 1 Then
                Str41 = 5
                Exit For
            End If
        Next
        For j = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If Str41 = 0 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 1) = 1 Then
                ' r starts unset, which compares equal to an empty string, so the first name is
                ' stored as it is and later ones are appended after "$".
                If r = "" Then
                    r = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 2)
                Else
                    r = r & "$" & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(j, 2)
                End If
            End If
        Next j
        Dim s As Object
        Str41 = 0
        ' The same tick-or-all rule is applied to the company list. s gathers the pcodes from
        ' column 3 as a comma list, for example "12,40", which is placed directly into the
        ' Party.Pcode In (...) filters of the stock query.
        For j = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(j, 1) = 1 Then
                Str41 = 5
                Exit For
            End If
        Next
        For j = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
            If Str41 = 0 Or SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(j, 1) = 1 Then
                If s = "" Then
                    s = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(j, 3)
                Else
                    s = s & "," & SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(j, 3)
                End If
            End If
        Next j
        Dim Companycodes As Object
        Companycodes = 0
        Str41 = 0
        ' The month list is rebuilt from the dialog selection, replacing the "MMM yy" list used to
        ' fill the dialog.
        Temp352 = ""
        For j = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(j, 1) = 1 Then
                Str41 = 5
                Exit For
            End If
        Next
        For j = 1 To SK_FrmCusparty.MSHFlexGrid3.Rows - 1
            If Str41 = 0 Or SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(j, 1) = 1 Then
                Dim st1 As String
                Dim Tmon1 As Date
                Dim Tyear1 As String
                Dim tsdt As String = "MMM yy"
                Dim providerl As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
                st1 = SK_FrmCusparty.MSHFlexGrid3.get_TextMatrix(j, 2)
                ' Each chosen "MMM yy" text is parsed with the invariant culture, so English month
                ' abbreviations are read the same way on any machine locale.
                Tmon1 = Date.ParseExact(st1, tsdt, providerl)
                ' The result is a #yyyy-MMM# literal, with the year and month abbreviation filled
                ' in and the # signs copied as text. The joined list is used in "Stock.Expdate In
                ' (...)" as Access date literals.
                Tyear1 = Format(Tmon1, "#yyyy-MMM#")
                If Temp352 = "" Then
                    Temp352 = Tyear1
                Else
                    Temp352 = Temp352 & ", " & Tyear1
                End If
            End If
        Next j
        Str41 = 0
        ' If the second option row is ticked, a second dialog lists compositions from Comp along
        ' with a "Group by Supplier Only" list. Qcomp collects the CompNo values (column 3) of
        ' ticked compositions only, so with no ticks it stays empty and no composition filter
        ' applies.
        If SK_FrmCusparty.MSHFlexGrid4.get_TextMatrix(2, 1) = 1 Then
            Rname = "Select Party Company composition Wise Report"
            Dim Sq112 As Object
            Sq112 = "Select CompName,CompNo from `Comp` order by CompName"
            SK_FrmCusparty.Close()
            ' In this dialog the supplier-only switch is the second list, so it is read from
            ' MSHFlexGrid2 further down.
            Call Sk_ModCusparty.Sk_LoadCusparty(Sq112, 0, "Composition Name,CompNo", "3000,8", "1,1", 1, MyConn, 0, "", "", "Group by Supplier Only", 1, "", "3000", "1", 1, MyConn, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Rname, "")
            For k As Integer = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 1) = 1 Then
                    If Qcomp = "" Then
                        Qcomp = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 3)
                    Else
                        Qcomp = Qcomp & "," & SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(k, 3)
                    End If
                End If
            Next k
        Else
            SK_FrmCusparty.Close()
            ' Without the composition step, the dialog shows only the "Group by Supplier Only"
            ' list, which becomes MSHFlexGrid1.
            Call Sk_ModCusparty.Sk_LoadCusparty("Group by Supplier Only", 1, "", "3000", "1", 1, MyConn, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Rname, "")
        End If

        If SK_FrmCusparty.cbCheckReject.Checked = False Then
            SK_FrmCusparty.Close()
            Exit Sub
        End If
        Dim Chksupp As Boolean = False
        ' Chksupp comes from row 1 of whichever grid holds the supplier-only list: grid 2 when
        ' compositions were offered and at least one was ticked, otherwise grid 1. When true,
        ' every query keeps only parties whose Supplier field is -1 (Access True).
        If Qcomp.Length > 0 Then
            If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(1, 1) = 1 Then
                Chksupp = True
            Else
                Chksupp = False
            End If
        Else
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
                Chksupp = True
            Else
                Chksupp = False
            End If
        End If
        Dim Excel1 As Object
        ' Excel1 stays 0 through the whole routine. The company name is therefore part of the sort
        ' key, company headers are emitted, and three trailing helper columns are removed at the
        ' end.
        Excel1 = 0
        Dim qty1 As Object
        qty1 = 0
        ' The layout has 18 columns. Rows = 2 leaves a blank row 1 under the header, and data rows
        ' are appended from row 2. Alignment 1 is used for text columns and 7 for the numeric
        ' ones.
        myform.MSHFlexGrid1.Clear()
        myform.MSHFlexGrid1.Rows = 2
        myform.MSHFlexGrid1.set_Cols(18)
        myform.MSHFlexGrid1.set_TextMatrix(0, 0, "SUPPLIER / COMPANY / PRODUCT")
        myform.MSHFlexGrid1.set_ColWidth(0, 4000)
        myform.MSHFlexGrid1.set_ColAlignment(0, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(0, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 1, "BATCH NO")
        myform.MSHFlexGrid1.set_ColWidth(1, 1500)
        myform.MSHFlexGrid1.set_ColAlignment(1, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(1, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 2, "EXP DATE")
        ' Wider when dates are shown as dd/MM/yyyy, because the expiry cell then carries a day as
        ' well as month and year.
        myform.MSHFlexGrid1.set_ColWidth(2, If(pms.UseDateInDMY = False, 1200, 1260))
        myform.MSHFlexGrid1.set_ColAlignment(2, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(2, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 3, "QTY")
        myform.MSHFlexGrid1.set_ColWidth(3, 1000)
        myform.MSHFlexGrid1.set_ColAlignment(3, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(3, 7)
        myform.MSHFlexGrid1.set_TextMatrix(0, 4, "MRP")
        myform.MSHFlexGrid1.set_ColWidth(4, 1500)
        myform.MSHFlexGrid1.set_ColAlignment(4, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(4, 7)
        myform.MSHFlexGrid1.set_TextMatrix(0, 5, "PUR RATE")
        myform.MSHFlexGrid1.set_ColWidth(5, 1500)
        myform.MSHFlexGrid1.set_ColAlignment(5, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(5, 7)
        myform.MSHFlexGrid1.set_TextMatrix(0, 6, "AMT")
        myform.MSHFlexGrid1.set_ColWidth(6, 1500)
        myform.MSHFlexGrid1.set_ColAlignment(6, 7)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(6, 7)
        myform.MSHFlexGrid1.set_TextMatrix(0, 7, "S NO-INV NO")
        myform.MSHFlexGrid1.set_ColWidth(7, 2000)
        myform.MSHFlexGrid1.set_ColAlignment(7, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(7, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 8, "S DATE-INV DATE")
        myform.MSHFlexGrid1.set_ColWidth(8, 2000)
        myform.MSHFlexGrid1.set_ColAlignment(8, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(8, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 9, "SNO")
        myform.MSHFlexGrid1.set_ColWidth(9, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(9, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(9, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 10, "INVNO")
        myform.MSHFlexGrid1.set_ColWidth(10, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(10, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(10, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 11, "S DATE")
        myform.MSHFlexGrid1.set_ColWidth(11, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(11, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(11, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 12, "INV DATE")
        myform.MSHFlexGrid1.set_ColWidth(12, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(12, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(12, 1)

        myform.MSHFlexGrid1.set_TextMatrix(0, 13, "RACK")
        myform.MSHFlexGrid1.set_ColWidth(13, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(13, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(13, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 14, "COMPOSITION")
        myform.MSHFlexGrid1.set_ColWidth(14, 1500)
        myform.MSHFlexGrid1.set_ColAlignment(14, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(14, 1)

        ' Columns 15 to 17 have no heading. With autoIncrement at 1 they receive the supplier
        ' party, the product's company and the sort key, and they are removed before display.
        myform.MSHFlexGrid1.set_TextMatrix(0, 15, "")
        myform.MSHFlexGrid1.set_ColWidth(15, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(15, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(15, 1)
        myform.MSHFlexGrid1.set_TextMatrix(0, 16, "")
        myform.MSHFlexGrid1.set_ColWidth(16, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(16, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(16, 1)

        myform.MSHFlexGrid1.set_TextMatrix(0, 17, "")
        myform.MSHFlexGrid1.set_ColWidth(17, 1200)
        myform.MSHFlexGrid1.set_ColAlignment(17, 1)
        myform.MSHFlexGrid1.set_ColAlignmentFixed(17, 1)

        Dim opening As Object
        Dim mkey As Object
        Dim mstr6 As Object
        Dim sno As Object
        Dim stock As Object
        Dim qvt As Object

        Companycodes = 0
        Str41 = 0
        mkey = ""
        ' Party.Supplier is added to each receipt select only in supplier mode, so the outer query
        ' can filter on UTbl.Supplier.
        If Chksupp = True Then mkey = " ,Party.Supplier "

        Dim Sql7 As Object
        Dim valt As Object

        ' The three receipt sources are tagged by Qtp: 1 for purchases, 2 for transfer-ins, 3 for
        ' opening stock. Infocode is the trimmed product number text followed by the batch number,
        ' so Pno1 57 with batch "B12" gives "57B12".
        Sql1 = "Select '1' As Qtp,Party.Pname As Party,Purchase.Type As Type,Purchase.Sno As Sno ,Purchase.Sdate As Sdate,Purchase.Invno As Invno, Purchase.Invdate As Invdate,Purchasedetail.Pno1 As Pno1,Purchasedetail.Batchno As Batchno,ltrim(rtrim(Str(Purchasedetail.Pno1)))  + Purchasedetail.Batchno As Infocode " & mkey & " From Purchasedetail INNER JOIN (Purchase INNER JOIN Party On Purchase.Pcode = Party.Pcode) On Purchase.Sno = Purchasedetail.Sno"
        Sql2 = "Select '2' As Qtp,Party.Pname As Party,Transferin.Type As Type,Transferin.Sno As Sno,Transferin.Sdate As Sdate,Transferin.Invno As Invno, Transferin.Invdate As Invdate,Transferindetail.Pno1 As Pno1,Transferindetail.Batchno As Batchno,ltrim(rtrim(Str(Transferindetail.Pno1))) + Transferindetail.Batchno As Infocode" & mkey & "  From Transferindetail INNER JOIN (Transferin INNER JOIN Party On Transferin.Pcode = Party.Pcode) On Transferin.Sno = Transferindetail.Sno"
        ' Opening rows have no invoice, so Invno and Invdate are empty strings. Their Sno is the
        ' opening record's PInvno.
        Sql7 = "Select '3' As Qtp,Party.Pname As Party,'OPE-' As Type,Prodstockopening.PInvno As Sno,Prodstockopening.openingdate As Sdate,'' As Invno, '' As Invdate,Prodstockopening.Pno1 As Pno1,Prodstockopening.batchno As Batchno,ltrim(rtrim(Str(Prodstockopening.Pno1))) + Prodstockopening.Batchno As Infocode" & mkey & "  From Prodstockopening INNER JOIN Party On Prodstockopening.Suppcode = Party.Pcode"
        Dim sql3 As Object
        ' The order is Qtp and then Sdate descending, so a Find from the top reaches the most
        ' recent purchase before any transfer-in, and any transfer-in before an opening record.
        sql3 = "Select Qtp,Party,Type,Sno ,Sdate,Invno, Invdate,Pno1,Batchno,Infocode  From (" & Sql1 & " UNION " & Sql2 & " UNION " & Sql7 & ") Order By Qtp,Sdate DESC"
        If Chksupp = True Then
            ' In supplier mode, the union is filtered to supplier parties and grouped on every
            ' column, so identical receipt rows appear once.
            sql3 = "Select Qtp,Party,Type,Sno,Sdate,Invno,Invdate,Pno1,Batchno,Infocode  From (" & Sql1 & " UNION " & Sql2 & " UNION " & Sql7 & ") as UTbl WHERE UTbl.Supplier = -1 group by UTbl.party,UTbl.Type,UTbl.Sno ,UTbl.Sdate,UTbl.Invno, UTbl.Invdate,UTbl.Pno1,UTbl.Batchno,UTbl.Infocode,UTbl.Qtp,UTbl.supplier Order By UTbl.Qtp,UTbl.Sdate DESC"
        End If

        MyRecordset3 = Nothing
        MyRecordset3 = New ADODB.Recordset
        ' A static cursor is used because this recordset is searched repeatedly with MoveFirst and
        ' Find, once or twice for each stock row.
        MyRecordset3.Open(sql3, MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        ' Fast mode copies the receipt rows into case-insensitive dictionaries: one keyed for
        ' batch lookups and one for product-only lookups. These replace the per-row Find calls in
        ' the main loop.
        If pmsUseFastMode Then
            nearExpirybatchInfo = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
            nearExpiryproductInfo = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
            Call PmsLoadNearExpiryReceiptInfo(MyRecordset3, nearExpirybatchInfo, nearExpiryproductInfo)
        End If
        Dim proDList As Dictionary(Of String, String) = New Dictionary(Of String, String)()
        Dim proname As String = String.Empty
        Dim autoIncrement As Integer
        Dim compNames As String
        Dim colwis As String
        Dim progressCount As Integer
        Dim compFlg1 As Integer
        If Qcomp.Trim.Length > 0 Then
            ' The composition filter keeps only receipts for products linked in prodcompdetail to
            ' a selected CompNo. The recordset and the fast-mode dictionaries are rebuilt from the
            ' filtered query so that both lookup paths agree.
            sql3 = "Select * from (" & sql3 & ") as a Where a.pno1 in (Select distinct pno from prodcompdetail WHERE compno in (" & Qcomp & ") and pno <> 0 and pno is not null)"
            MyRecordset3 = Nothing
            MyRecordset3 = New ADODB.Recordset
            MyRecordset3.Open(sql3, MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            If pmsUseFastMode Then
                nearExpirybatchInfo = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
                nearExpiryproductInfo = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
                Call PmsLoadNearExpiryReceiptInfo(MyRecordset3, nearExpirybatchInfo, nearExpiryproductInfo)
            End If
        End If

        Dim MyRecordset1 As ADODB.Recordset
        MyRecordset1 = Nothing
        MyRecordset1 = New ADODB.Recordset
        ' Each companylist row names another data file. The same receipt query is run against each
        ' of those files so that batches received there can also be traced.
        MyRecordset1.Open("Select * From companylist", MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
        Dim ff As Object
        Dim ff1 As Object
        Dim va As Object
        Dim vat As Object
        Dim dbCount As Object

        While Not MyRecordset1.EOF
            ff = MyRecordset1.Fields("datafile").Value
            ff1 = Len(Trim(ff))
            ' The existence check removes the first character of datafile and adds ".accdb". The
            ' connection further down instead puts Module1.WArea in front of the full datafile
            ' value.
            va = Right(ff, ff1 - 1) & ".accdb"
            If ModFunctions.Sk_FileExists(va) = True Then
                ' dbCount starts unset and counts as 0 when first added to, so it ends as the
                ' number of files found.
                dbCount = dbCount + 1
            End If
            MyRecordset1.MoveNext()
        End While
        ' The count is turned into an upper array bound. Three files give bounds 0 to 2, and the
        ' floor at 0 keeps one slot even when no file exists.
        dbCount = dbCount - 1
        If dbCount < 0 Then dbCount = 0
        Dim v As Object
        Dim wa As Object
        ReDim vconnection(dbCount)
        ReDim vrecordset(dbCount)
        v = 0
        vat = 0
        ' The companylist recordset is rewound so the second pass sees the same rows and opens the
        ' files in the same order in which they were counted.
        If MyRecordset1.RecordCount > 0 Then MyRecordset1.MoveFirst()
        While Not MyRecordset1.EOF
            ff = MyRecordset1.Fields("datafile").Value
            ff1 = Len(Trim(ff))
            va = Right(ff, ff1 - 1) & ".accdb"
            If ModFunctions.Sk_FileExists(va) = True Then
                wa = Module1.WArea & ff
                ' Each data file is opened with the ACE OLE DB provider and the password in
                ' pms.D_pwd.
                st = "Provider=Microsoft.ACE.OLEDB.12.0;Data Source=" + wa + ".accdb;Persist Security Info=False;Jet OLEDB:Database Password=" & pms.D_pwd
                vconnection(v) = New ADODB.Connection
                vrecordset(v) = New ADODB.Recordset
                vconnection(v).Open(st)
                ' The same sql3 is run here, with any composition filter already applied, so every
                ' file yields rows in the same column shape as MyRecordset3.
                vrecordset(v).Open(sql3, vconnection(v), CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockUnspecified)
                v = v + 1
                ' vat is set to 5 as soon as one file opens. Every later use of vrecordset is
                ' guarded by vat > 0.
                vat = 5
            End If
            MyRecordset1.MoveNext()
        End While
        ' In fast mode, the receipts from every opened file go into one shared pair of
        ' dictionaries. The files are visited from the highest index down, which matches the
        ' search order of the slow path.
        If pmsUseFastMode AndAlso vat > 0 Then
            nearExpirybatchInfoTbl = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
            nearExpiryproductInfoTbl = New Dictionary(Of String, Object())(StringComparer.OrdinalIgnoreCase)
            For h = UBound(vrecordset) To LBound(vrecordset) Step -1
                Call PmsLoadNearExpiryReceiptInfo(vrecordset(h), nearExpirybatchInfoTbl, nearExpiryproductInfoTbl)
            Next
        End If

        If Not IsNothing(MyRecordset1) Then
            If MyRecordset1.State = 1 Then MyRecordset1.Close()
            MyRecordset1 = Nothing
        End If

        Dim stk As Object
        Dim Dtot As Object
        Dim mele As Object
        Dim dat3 As Object
        Dim au As Object
        Dim t6 As ADODB.Recordset
        Dim Stk1 As Object
        Dim Sq111cm As String
        Dim Sq113cm As String
        ' With a quantity type above 0, Qty becomes text such as "4-15" (strips, then loose
        ' tablets). All three quantity columns are then added to the GROUP BY.
        If Sk_StockQtyType > 0 Then
            stk = "ltrim(rtrim(Str(Stock.QuantityStrip))) + '-' + ltrim(rtrim(Str(Stock.Quantitytab)))"
            Dtot = "Stock.QuantityStrip,Stock.Quantitytab,Stock.Quantity"
        Else
            stk = "Stock.Quantity"
            Dtot = "Stock.Quantity"
        End If
        ' These three correlated subqueries give, for the current Stock row, the key strings
        ' 'PNO1'+number+'BATCH'+batch found in purchases, transfer-ins and openings. The Not In
        ' tests built from them send each stock batch to exactly one branch of the union.
        Sq111cm = "Select  Distinct 'PNO1' + Ltrim(Rtrim(Str(Purchasedetail.Pno1))) + 'BATCH' + Purchasedetail.Batchno From Purchasedetail Where Purchasedetail.Pno1 = Stock.Pno1 And Purchasedetail.Batchno = Stock.Batchno"
        ' Sql2 is reused here for the transfer-in subquery. Its earlier party list is no longer
        ' needed after the dialog.
        Sql2 = "Select Distinct 'PNO1' + Ltrim(Rtrim(Str(Transferindetail.Pno1))) + 'BATCH' + Transferindetail.Batchno From Transferindetail Where Transferindetail.Pno1 = Stock.Pno1 And Transferindetail.Batchno = Stock.Batchno"
        Sq113cm = "Select Distinct 'PNO1' + Ltrim(Rtrim(Str(prodstockopening.Pno1))) + 'BATCH' + prodstockopening.Batchno From prodstockopening Where prodstockopening.Pno1 = Stock.Pno1 And prodstockopening.Batchno = Stock.Batchno"
        Dim Sq114cm As Object
        ' This branch covers batches that have a purchase. The Last() aggregates choose one
        ' purchase's party, type, serial and dates per group. Amt is Quantity times Purchaserate,
        ' for example 30 × 2.50 = 75.00. Only the chosen companies and expiry months with Quantity
        ' above 0 are kept.
        Sq114cm = "SELECT Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, " & "Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & stk & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt, " & "last(Party_1.Pname) As Party,last(Purchase.Type) As Type,Last(Purchase.Sno) As Sno ,Last(Purchase.Sdate) As Sdate,Last(Purchase.Invno) As Invno, Last(Purchase.Invdate) As Invdate,Stock.Quantity As SQty " & "FROM ((((Stock INNER JOIN PRODUCT ON Stock.pno1 = PRODUCT.pno1) INNER JOIN Party ON PRODUCT.company = Party.pcode) INNER JOIN purchasedetail ON (Stock.batchno = purchasedetail.batchno) AND (Stock.pno1 = purchasedetail.pno1)) INNER JOIN purchase ON purchasedetail.sno = purchase.sno) INNER JOIN Party As Party_1 On Purchase.Pcode = Party_1.Pcode" & " Where Party.Pcode In (" & s & ")" & " And ((Stock.Expdate) In (" & Temp352 & ")) And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & Dtot & ""
        Dim Sq115cm As Object
        ' This branch covers batches found in a transfer-in but not in any purchase.
        Sq115cm = "SELECT Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, " & "Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & stk & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt, " & "last(Party_1.Pname) As Party,last(Transferin.Type) As Type,Last(Transferin.Sno) As Sno ,Last(Transferin.Sdate) As Sdate,Last(Transferin.Invno) As Invno, Last(Transferin.Invdate) As Invdate,Stock.Quantity As SQty " & "FROM ((((Stock INNER JOIN PRODUCT ON Stock.pno1 = PRODUCT.pno1) INNER JOIN Party ON PRODUCT.company = Party.pcode) INNER JOIN Transferindetail ON (Stock.batchno = Transferindetail.batchno) AND (Stock.pno1 = Transferindetail.pno1)) INNER JOIN Transferin ON Transferindetail.sno = Transferin.sno) INNER JOIN Party As Party_1 On Transferin.Pcode = Party_1.Pcode" & " Where Party.Pcode In (" & s & ")" & " And ((Stock.Expdate) In (" & Temp352 & ")) And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Sq111cm & ")" & " And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & Dtot & ""
        Dim Sq116cm As Object
        ' This branch covers batches found only in opening stock. A LEFT JOIN to the supplier
        ' party keeps them even when the opening record has no matching party.
        Sq116cm = "SELECT Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, " & "Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & stk & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt, " & "last(Party_1.Pname) As Party,'OPE-' As Type,Last(prodstockopening.Pinvno) As Sno ,Last(prodstockopening.openingdate) As Sdate,'' As Invno, '' As Invdate,Stock.Quantity As SQty " & "FROM (((Stock INNER JOIN PRODUCT ON Stock.pno1 = PRODUCT.pno1) INNER JOIN Party ON PRODUCT.company = Party.pcode) INNER JOIN prodstockopening ON (Stock.batchno = prodstockopening.batchno) AND (Stock.pno1 = prodstockopening.pno1)) LEFT JOIN Party As Party_1 On prodstockopening.suppcode = Party_1.Pcode" & " Where Party.Pcode In (" & s & ")" & " And ((Stock.Expdate) In (" & Temp352 & ")) And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Sq111cm & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Sql2 & ") And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & Dtot & ""
        Dim Sq117cm As Object
        ' This branch covers stock batches with no receipt at all. Sno '0' and the empty party
        ' make the main loop search for a source by other means.
        Sq117cm = "Select Party.Pname As Company,Product.Pname As Product,Product.Pack1 As Pack1,Product.Pack2 As Pack2,Product.Rack As Rack,Product.Pno1 As Pno1,Stock.Batchno As Batchno, " & "Stock.Mfgdate As Mfgdate,Stock.Expdate As Expdate ,Stock.Purchaserate As Prate,Stock.Mrp As Mrp, " & stk & " As Qty,(Stock.Quantity * Stock.Purchaserate) As Amt," & "'' As Party,'' As Type,'0' As Sno,'' As Sdate,'' As Invno,'' As Invdate,Stock.Quantity As SQty " & " From (Stock LEFT JOIN Product On Stock.Pno1 = Product.Pno1) Left Join Party On Product.Company = Party.Pcode Where Party.Pcode In (" & s & ")" & " And ((Stock.Expdate) In (" & Temp352 & ")) And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Sq111cm & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Sql2 & ") And 'PNO1' + Ltrim(Rtrim(Str(Stock.Pno1))) + 'BATCH' + Stock.Batchno Not In (" & Sq113cm & ") And Stock.Quantity > (0) Group By Party.Pname,Product.Pname,Product.Pack1,Product.Pack2,Product.Rack,Product.Pno1,Stock.Batchno,Stock.Mfgdate,Stock.Expdate,Stock.Purchaserate,Stock.Mrp," & Dtot & ""
        Dim Sql8 As Object
        Sql8 = "SELECT Company,Product,Pack1,Pack2,Rack, Pno1,Batchno, Mfgdate,Expdate , Prate,Mrp, Qty,Amt,Party,Type,Sno , Sdate, Invno, Invdate,SQty FROM (" & Sq114cm & " UNION " & Sq115cm & " UNION " & Sq116cm & " UNION " & Sq117cm & ") Order By Company,Product"
        If Chksupp = True Then
            ' In supplier mode, the supplier condition is inserted before the one "Group By" in
            ' each branch. Here it applies to the product's company party, not the receipt party.
            Sq114cm = Sq114cm.replace("Group By", " AND Party.Supplier = -1 Group By ")
            Sq115cm = Sq115cm.replace("Group By", " AND Party.Supplier = -1 Group By ")
            Sq116cm = Sq116cm.replace("Group By", " AND Party.Supplier = -1 Group By ")
            Sq117cm = Sq117cm.replace("Group By", " AND Party.Supplier = -1 Group By ")
            Sql8 = "SELECT Company,Product,Pack1,Pack2,Rack,Pno1,Batchno, Mfgdate,Expdate,Prate,Mrp,Qty,Amt,Party,Type,Sno,Sdate,Invno,Invdate,SQty FROM (" & Sq114cm & " UNION " & Sq115cm & " UNION " & Sq116cm & " UNION " & Sq117cm & ") group by Company,Product,Pack1,Pack2,Rack, Pno1,Batchno, Mfgdate,Expdate , Prate,Mrp, Qty,Amt,Party,Type,Sno , Sdate, Invno, Invdate,SQty Order By Company,Product"
        End If

        t6 = Nothing
        t6 = New ADODB.Recordset
        t6.Open(Sql8, MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

        proDList = New Dictionary(Of String, String)()
        proname = String.Empty
        colwis = ""

        If Qcomp.Trim.Length > 0 Then

            ' The stock query is narrowed to the selected compositions in the same way as the
            ' receipt query, so both cover the same products.
            Sql8 = "Select * from (" & Sql8 & ") as a Where a.pno1 in (Select distinct pno from prodcompdetail WHERE compno in (" & Qcomp & ") and pno <> 0 and pno is not null)"
            t6 = Nothing
            t6 = New ADODB.Recordset
            t6.Open(Sql8, MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            Dim CompanyNames As String = ""
            ' This recordset is ordered by product and then composition name, so the names
            ' collected per product come out in alphabetical order.
            CompanyNames = "Select pno,compname,Compno from prodcompdetail WHERE compno in (" & Qcomp & ") and pno <> 0 and pno is not null order by pno,compname"
            Dim rsCompanyNames As ADODB.Recordset
            rsCompanyNames = Nothing
            rsCompanyNames = New ADODB.Recordset
            rsCompanyNames.Open(CompanyNames, MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            ' These are the distinct product numbers, so each key is added to proDList only once.
            Dim sqlcom As String = "Select distinct pno from prodcompdetail WHERE compno in (" & Qcomp & ") and pno <> 0 and pno is not null order by pno"
            Dim rsproduct As ADODB.Recordset
            rsproduct = Nothing
            rsproduct = New ADODB.Recordset
            rsproduct.Open(sqlcom, MyConn, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)

            ' For each product, all composition rows are scanned and the matching names are
            ' joined. For example, product 57 with compositions A and B maps to "A,B".
            rsproduct.MoveFirst()
            While Not rsproduct.EOF
                rsCompanyNames.MoveFirst()
                While Not rsCompanyNames.EOF
                    If rsCompanyNames.Fields("pno").Value IsNot Nothing AndAlso rsCompanyNames.Fields("pno").Value.ToString.Length > 0 Then
                        If rsCompanyNames.Fields("pno").Value.ToString = rsproduct.Fields("pno").Value.ToString Then
                            If proname.Length = 0 Then
                                proname = CStr(rsCompanyNames.Fields("compname").Value)
                            Else
                                proname = proname & "," & rsCompanyNames.Fields("compname").Value
                            End If
                        End If
                    End If
                    rsCompanyNames.MoveNext()
                End While

                proDList.Add(rsproduct.Fields("pno").Value.ToString, proname)
                proname = String.Empty
                rsproduct.MoveNext()
            End While

        End If

        ' autoIncrement settles at 1, so party, company and sort key go to columns 15, 16 and 17.
        autoIncrement = 0
        autoIncrement = 1
        compNames = ""
        progressCount = 0
        compFlg1 = 0
        Dim counter As Object
        counter = t6.RecordCount
        Dim hitin As Object()
        Dim vfm As String()
        Dim pack1 As Object
        Dim pack2 As Object
        Dim qtyParts As Object
        Dim strips As Object
        Dim tabs As Object
        Dim packSize As Object
        Dim extraStrips As Object
        If counter > 0 Then
            ' The progress bar is shown only when the stock query returned rows.
            Call JK_Modprogress.JK_ShowProgressbar("Near expiry report ", "Preparing...Plz Wait...", Form11, 0, 0, "", False)
            While Not t6.EOF
                progressCount = progressCount + 1
                compNames = ""
                ' Under a composition filter, a product with no composition names in proDList is
                ' skipped without producing a row.
                If Qcomp.Length > 0 Then
                    If proDList.Count > 0 Then
                        If t6.Fields("pno1").Value.ToString.Length > 0 Then
                            compNames = proDList.Item(CStr(t6.Fields("pno1").Value))
                            If compNames.Length = 0 Then
                                t6.MoveNext()
                                Continue While
                            End If
                        End If
                    End If
                End If

                Call JK_Modprogress.JK_ReSetProgressbar("Near expiry report ", "Preparing...Plz Wait...", t6.RecordCount, progressCount, "", -1)
                ' SQty is the raw Stock.Quantity. Null counts as 0, and only rows with a positive
                ' quantity go on to the source search.
                If IsDBNull(t6.Fields("SQty").Value) = False Then
                    stk = Format(t6.Fields("SQty").Value, "########0.00")
                Else
                    stk = "0"
                End If
                If Val(stk) > 0 Then
                    If IsDBNull(t6.Fields("Pno1").Value) = False Then
                        Stk1 = t6.Fields("Pno1").Value
                    Else
                        Stk1 = 0
                    End If
                    If IsDBNull(t6.Fields("Batchno").Value) = False Then
                        mele = t6.Fields("Batchno").Value
                    Else
                        mele = ""
                    End If
                    ' The search pattern is product number plus batch plus "%", for example
                    ' "57B12%". Because that would also match batch "B123", each hit is checked
                    ' afterwards for an exact, case-insensitive batch match.
                    dat3 = Stk1 & mele
                    dat3 = dat3 & "%"
                    opening = 0
                    Dim batch As Object
                    batch = mele
                    au = ""
                    mstr6 = ""
                    sno = ""

                    ' A nonzero Sno means the stock row already came with its receipt from the
                    ' union. The reference is built as type-serial::invoice, for example
                    ' T-105::A7, and the dates as sdate::invdate in dd/MM/yy.
                    If Val(t6.Fields("Sno").Value.ToString) <> 0 Then
                        valt = t6.Fields("Party").Value
                        mstr6 = t6.Fields("Type").Value & "-" & t6.Fields("Sno").Value & "::" & t6.Fields("Invno").Value
                        sno = Format(CDate(t6.Fields("Sdate").Value), "dd/MM/yy") & "::" & Format(CDate(t6.Fields("Invdate").Value), "dd/MM/yy")
                        opening = 5
                    Else
                        If pmsUseFastMode Then
                            hitin = Nothing

                            ' The fast path tries four lookups in order: batch in the main
                            ' database, batch in the data files, product only in the main
                            ' database, then product only in the data files. The first hit sets
                            ' opening to 5 and stops the rest.
                            If PmsTryGetNearExpiryInfo(nearExpirybatchInfo, PmsNearExpiryBatchKey(Stk1, batch), hitin) Then
                                ' The stored batch (element 6) is compared again, so a key that
                                ' collides between different product and batch pairs is not taken
                                ' as a match.
                                If UCase(batch) = UCase(CStr(hitin(6))) Then
                                    Call PmsApplyNearExpiryReceiptInfo(hitin, valt, mstr6, sno, False)
                                    opening = 5
                                End If
                            End If

                            If opening = 0 AndAlso vat > 0 AndAlso PmsTryGetNearExpiryInfo(nearExpirybatchInfoTbl, PmsNearExpiryBatchKey(Stk1, batch), hitin) Then
                                If UCase(batch) = UCase(CStr(hitin(6))) Then
                                    Call PmsApplyNearExpiryReceiptInfo(hitin, valt, mstr6, sno, False)
                                    opening = 5
                                End If
                            End If

                            If opening = 0 AndAlso PmsTryGetNearExpiryInfo(nearExpiryproductInfo, PmsNearExpiryProductKey(Stk1), hitin) Then
                                ' Product-only hits are confirmed on element 7, the product
                                ' number, and are applied with the last argument set to True.
                                If Val(Stk1) = Val(hitin(7)) Then
                                    Call PmsApplyNearExpiryReceiptInfo(hitin, valt, mstr6, sno, True)
                                    opening = 5
                                End If
                            End If

                            If opening = 0 AndAlso vat > 0 AndAlso PmsTryGetNearExpiryInfo(nearExpiryproductInfoTbl, PmsNearExpiryProductKey(Stk1), hitin) Then
                                If Val(Stk1) = Val(hitin(7)) Then
                                    Call PmsApplyNearExpiryReceiptInfo(hitin, valt, mstr6, sno, True)
                                    opening = 5
                                End If
                            End If
                        Else
                            ' The slow path searches from the first row each time, because Find
                            ' only looks forward from the current position.
                            If MyRecordset3.BOF = False Then MyRecordset3.MoveFirst()
                            au = ""
                            MyRecordset3.Find("Infocode Like '" & dat3 & "'")
                            If MyRecordset3.EOF = False Then
                                au = MyRecordset3.Fields("Batchno").Value
                            End If

                            If UCase(batch) = UCase(au) Then

                                valt = MyRecordset3.Fields("Party").Value

                                mstr6 = MyRecordset3.Fields("Type").Value & "-" & MyRecordset3.Fields("Sno").Value & "::" & MyRecordset3.Fields("Invno").Value

                                ' Both dates give "sdate::invdate". Only Sdate gives sdate alone,
                                ' and only Invdate gives "::invdate". With neither date, sno stays
                                ' empty.
                                If IsDBNull(MyRecordset3.Fields("Sdate").Value) = False And IsDBNull(MyRecordset3.Fields("Invdate").Value) = False Then
                                    sno = Format(CDate(MyRecordset3.Fields("Sdate").Value), "dd/MM/yy") & "::" & Format(CDate(MyRecordset3.Fields("Invdate").Value), "dd/MM/yy")
                                ElseIf IsDBNull(MyRecordset3.Fields("Sdate").Value) = False Then
                                    sno = Format(CDate(MyRecordset3.Fields("Sdate").Value), "dd/MM/yy")
                                ElseIf IsDBNull(MyRecordset3.Fields("Invdate").Value) = False Then
                                    sno = "::" & Format(CDate(MyRecordset3.Fields("Invdate").Value), "dd/MM/yy")
                                End If
                                opening = 5
                            End If
                            If opening = 0 Then
                                If vat > 0 Then
                                    ' The data files are searched from the highest index down, and
                                    ' the first one with an exact batch match provides the
                                    ' receipt.
                                    For h = UBound(vrecordset) To LBound(vrecordset) Step -1
                                        vrecordset(h).MoveFirst()
                                        au = ""
                                        vrecordset(h).Find("Infocode Like '" & dat3 & "'")
                                        If vrecordset(h).EOF = False Then
                                            au = vrecordset(h).Fields("Batchno").Value
                                        End If
                                        If UCase(batch) = UCase(au) Then
                                            valt = vrecordset(h).Fields("Party").Value
                                            mstr6 = vrecordset(h).Fields("Type").Value & "-" & vrecordset(h).Fields("Sno").Value & "::" & vrecordset(h).Fields("Invno").Value
                                            If IsDBNull(vrecordset(h).Fields("Sdate").Value) = False And IsDBNull(vrecordset(h).Fields("Invdate").Value) = False Then
                                                sno = Format(CDate(vrecordset(h).Fields("Sdate").Value), "dd/MM/yy") & "::" & Format(CDate(vrecordset(h).Fields("Invdate").Value), "dd/MM/yy")
                                            ElseIf IsDBNull(vrecordset(h).Fields("Sdate").Value) = False Then
                                                sno = Format(CDate(vrecordset(h).Fields("Sdate").Value), "dd/MM/yy")
                                            ElseIf IsDBNull(vrecordset(h).Fields("Invdate").Value) = False Then
                                                sno = "::" & Format(CDate(vrecordset(h).Fields("Invdate").Value), "dd/MM/yy")
                                            End If
                                            opening = 5
                                            Exit For
                                        End If
                                    Next h
                                End If
                            End If
                            If opening = 0 Then
                                MyRecordset3.MoveFirst()
                                Dim qvt2 As Object
                                qvt2 = ""
                                ' Without a wildcard, Like here matches only a Pno1 equal to the
                                ' product number. This fallback ties the row to the most recent
                                ' receipt of any batch of the product and labels both reference
                                ' fields OPENING.
                                MyRecordset3.Find("Pno1 Like '" & Stk1 & "'")
                                If MyRecordset3.EOF = False Then
                                    qvt2 = MyRecordset3.Fields("Pno1").Value
                                End If
                                If Val(Stk1) = Val(qvt2) Then
                                    valt = MyRecordset3.Fields("Party").Value
                                    mstr6 = "OPENING"
                                    sno = "OPENING"
                                    opening = 5
                                End If
                                If opening = 0 Then
                                    If vat > 0 Then
                                        For h = UBound(vrecordset) To LBound(vrecordset) Step -1
                                            vrecordset(h).MoveFirst()
                                            qvt2 = ""
                                            vrecordset(h).Find("Pno1 Like '" & Stk1 & "'")
                                            If vrecordset(h).EOF = False Then
                                                qvt2 = vrecordset(h).Fields("Pno1").Value
                                            End If
                                            If UCase(Stk1) = UCase(qvt2) Then
                                                valt = vrecordset(h).Fields("Party").Value
                                                mstr6 = "OPENING"
                                                sno = "OPENING"
                                                opening = 5
                                                Exit For
                                            End If
                                        Next h
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Companycodes is left at 0 above, so any row still without a source gets
                    ' opening = 5 and a fixed marker party. Every positive-quantity row is
                    ' therefore written, and the grouping later shows that marker as OPENING
                    ' STOCK.
                    If Companycodes > 0 Then
                        If opening > 0 Then opening = InStr(r, valt)
                    Else
                        If opening = 0 Then
                            opening = 5
                            valt = "0000001AAAAAAAAAA00001111"
                        End If
                    End If

                    If Sk_StockQtyType > 0 Then
                        If IsDBNull(t6.Fields("Pack1").Value) = False Then
                            pack1 = t6.Fields("Pack1").Value
                        Else
                            pack1 = 0
                        End If
                        If IsDBNull(t6.Fields("Pack2").Value) = False Then
                            pack2 = t6.Fields("Pack2").Value
                        Else
                            pack2 = 0
                        End If
                        qvt = t6.Fields("Qty").Value
                        ' Qty arrives as "strips-tabs". Loose tablets beyond one pack are carried
                        ' into strips. With Pack1 1 and Pack2 10, "4-25" gives 25 / 10 = 2.5,
                        ' truncated to 2 extra strips, and 25 Mod 10 = 5, so the result is "6-5".
                        ' Tablets exactly equal to the pack size are not carried.
                        qtyParts = Split(qvt, "-")
                        strips = qtyParts(0)
                        tabs = qtyParts(1)
                        packSize = Val(pack1) * Val(pack2)
                        If Val(tabs) > Val(packSize) Then
                            If Val(packSize) > 0 Then
                                extraStrips = Val(tabs) / Val(packSize)
                                extraStrips = Fix(Val(extraStrips))
                                strips = Val(strips) + Val(extraStrips)
                                tabs = Val(tabs) Mod Val(packSize)
                                tabs = Fix(Val(tabs))
                            End If
                        End If
                        If Val(tabs) > 0 Then
                            qvt = Val(strips) & "-" & Val(tabs)
                        ElseIf Val(strips) > 0 Then
                            qvt = Val(strips)
                        Else
                            ' When both parts are 0, the quantity is rebuilt from SQty. For
                            ' example, 3.00 with a pack size of 10 gives 30 tablets, which is 3
                            ' strips and 0 tablets, shown as "3".
                            qtyParts = Val(stk) * Val(packSize)
                            strips = Val(qtyParts) / Val(packSize)
                            strips = Fix(Val(strips))
                            tabs = Val(qtyParts) Mod Val(packSize)
                            tabs = Fix(Val(tabs))
                            If Val(tabs) > 0 Then
                                qvt = Val(strips) & "-" & Val(tabs)
                            Else
                                qvt = Val(strips)
                            End If
                        End If
                    Else
                        ' Formatting and then Val drops trailing zeros, so 12.50 is shown as 12.5.
                        qvt = Format(t6.Fields("Qty").Value, "########0.00")
                        qvt = Val(qvt)
                    End If
                    If opening > 0 Then
                        ' s is reused as the new row index. The company list it held earlier is
                        ' already built into the SQL.
                        s = myform.MSHFlexGrid1.Rows
                        myform.MSHFlexGrid1.Rows = s + 1
                        myform.MSHFlexGrid1.set_TextMatrix(s, 0, t6.Fields("Product").Value)

                        myform.MSHFlexGrid1.set_TextMatrix(s, 1, t6.Fields("Batchno").Value)

                        myform.MSHFlexGrid1.set_TextMatrix(s, 2, Format(t6.Fields("Expdate").Value, If(pms.UseDateInDMY = False, "MM/yyyy", "dd/MM/yyyy")))
                        myform.MSHFlexGrid1.set_TextMatrix(s, 3, qvt)
                        ' An empty MRP, rate or amount is shown as 0.00.
                        myform.MSHFlexGrid1.set_TextMatrix(s, 4, Format((IIf(t6.Fields("Mrp").Value.ToString = "", 0, t6.Fields("Mrp").Value)), "########0.00"))
                        myform.MSHFlexGrid1.set_TextMatrix(s, 5, Format((IIf(t6.Fields("Prate").Value.ToString = "", 0, t6.Fields("Prate").Value)), "########0.00"))
                        myform.MSHFlexGrid1.set_TextMatrix(s, 6, Format((IIf(t6.Fields("Amt").Value.ToString = "", 0, t6.Fields("Amt").Value)), "########0.00"))
                        myform.MSHFlexGrid1.set_TextMatrix(s, 7, mstr6)

                        myform.MSHFlexGrid1.set_TextMatrix(s, 8, sno)
                        If LTrim(RTrim(mstr6)) <> "" Then
                            ' The reference is split at "::" into SNO (column 9) and INVNO (column
                            ' 10). "OPENING" has no separator, so it goes whole into column 9.
                            vfm = Split(mstr6, "::")
                            If UBound(vfm) > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(s, 9, vfm(0))
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(s, 9, mstr6)
                            End If

                            If UBound(vfm) > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(s, 10, vfm(1))
                            End If

                        End If
                        If LTrim(RTrim(sno)) <> "" Then
                            ReDim vfm(2)
                            ' The date pair is split the same way. A lone Sdate or "OPENING" has
                            ' no separator, so columns 11 and 12 stay empty.
                            vfm = Split(sno, "::")
                            If UBound(vfm) > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(s, 11, vfm(0))
                            End If

                            If UBound(vfm) > 0 Then
                                myform.MSHFlexGrid1.set_TextMatrix(s, 12, vfm(1))
                            End If
                        End If

                        If IsDBNull(t6.Fields("Rack").Value) = False Then
                            myform.MSHFlexGrid1.set_TextMatrix(s, 13, t6.Fields("Rack").Value)
                        End If
                        If compNames.Length > 0 Then
                            myform.MSHFlexGrid1.set_TextMatrix(s, 14, compNames)
                        End If

                        If LTrim(RTrim(valt)) <> "" Then
                            myform.MSHFlexGrid1.set_TextMatrix(s, 14 + autoIncrement, valt)
                        End If
                        If IsDBNull(t6.Fields("Company").Value) = False Then
                            myform.MSHFlexGrid1.set_TextMatrix(s, 15 + autoIncrement, t6.Fields("Company").Value)
                        End If
                        If Val(Excel1) > 0 Then
                            If IsDBNull(t6.Fields("Expdate").Value) = False Then
                                myform.MSHFlexGrid1.set_TextMatrix(s, 16 + autoIncrement, myform.MSHFlexGrid1.get_TextMatrix(s, 14 + autoIncrement) & Format(t6.Fields("Expdate").Value, "yyyyMM"))
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(s, 16 + autoIncrement, myform.MSHFlexGrid1.get_TextMatrix(s, 14 + autoIncrement))
                            End If
                        Else
                            If IsDBNull(t6.Fields("Expdate").Value) = False Then
                                ' The sort key is party, then company, then expiry as yyyyMM.
                                ' Sorting on it groups rows by supplier, then by company within a
                                ' supplier, and orders them by expiry month.
                                myform.MSHFlexGrid1.set_TextMatrix(s, 16 + autoIncrement, myform.MSHFlexGrid1.get_TextMatrix(s, 14 + autoIncrement) & myform.MSHFlexGrid1.get_TextMatrix(s, 15 + autoIncrement) & Format(t6.Fields("Expdate").Value, "yyyyMM"))
                            Else
                                myform.MSHFlexGrid1.set_TextMatrix(s, 16 + autoIncrement, myform.MSHFlexGrid1.get_TextMatrix(s, 14 + autoIncrement))
                            End If
                        End If
                    End If
                End If
                t6.MoveNext()
            End While
        End If
        If Not IsNothing(t6) Then
            If t6.State = 1 Then t6.Close()
            t6 = Nothing
        End If
        If Not IsNothing(MyRecordset3) Then
            If MyRecordset3.State = 1 Then MyRecordset3.Close()
            MyRecordset3 = Nothing
        End If
        MyConn.Close()
        ' The sort uses column 17 from row 1 down, as an ascending string sort (mode 7). The blank
        ' row 1 has an empty key and sorts first, which is why the grouping loops start at row 2.
        myform.MSHFlexGrid1.Row = 1
        myform.MSHFlexGrid1.Col = 17
        myform.MSHFlexGrid1.Sort = 7
        ' The open state of each data-file recordset and connection is checked before closing it.
        ' The guard reuses the file path last tested in the companylist loop.
        If ModFunctions.Sk_FileExists(va) = True Then
            For h = UBound(vrecordset) To LBound(vrecordset) Step -1
                If vrecordset(h).State = 1 Then
                    vrecordset(h).Close()
                End If
                If vconnection(h).State = 1 Then
                    vconnection(h).Close()
                End If
            Next h
        End If

        Dim GCnt As Object
        Dim rowCnt As Object
        Dim compCnt As Object
        Dim company As Object
        Dim prevCompany As Object
        Dim insertRow As Object
        Dim amt As Object
        Dim compTotal As Object
        Dim suppTotal As Object
        Dim suppCount As Object
        Dim grandTotal As Object
        ' This first pass predicts the final last row index after headers and totals are inserted,
        ' so the next loop's fixed upper bound reaches every shifted data row. For example, one
        ' supplier with two companies of two rows each, in rows 2 to 5, gives 5 + 1 supplier
        ' header + 2 company headers + 1 company total = 9.
        GCnt = myform.MSHFlexGrid1.Rows - 1

        For h = 2 To myform.MSHFlexGrid1.Rows - 1
            If LTrim(RTrim(myform.MSHFlexGrid1.get_TextMatrix(h, 16 + autoIncrement))) <> "" Then
                valt = myform.MSHFlexGrid1.get_TextMatrix(h, 14 + autoIncrement)
                ' For each change of supplier, the pass counts a company total if the previous
                ' company had more than one row, a supplier total if there were more than one
                ' company, a spacer if there were rows, and the new supplier header.
                If valt <> stock Then
                    If rowCnt > 1 Then
                        GCnt = GCnt + 1
                    End If
                    If compCnt > 1 Then
                        GCnt = GCnt + 1
                    End If
                    If rowCnt > 0 Then GCnt = GCnt + 1
                    GCnt = GCnt + 1
                    compCnt = 0
                    rowCnt = 0
                    company = ""
                    prevCompany = ""
                End If
                stock = myform.MSHFlexGrid1.get_TextMatrix(h, 14 + autoIncrement)
                If Val(Excel1) = 0 Then
                    company = myform.MSHFlexGrid1.get_TextMatrix(h, 15 + autoIncrement)
                    ' For each change of company within a supplier, the pass counts a total for
                    ' the previous company if it had more than one row, and the new company
                    ' header.
                    If company <> prevCompany Then
                        If rowCnt > 1 Then
                            GCnt = GCnt + 1
                        End If
                        GCnt = GCnt + 1
                        rowCnt = 0
                        compCnt = compCnt + 1
                    End If
                    prevCompany = myform.MSHFlexGrid1.get_TextMatrix(h, 15 + autoIncrement)
                End If
                rowCnt = rowCnt + 1
            End If
        Next h
        rowCnt = 0
        compCnt = 0
        insertRow = 2
        valt = ""
        stock = ""
        ' Each header or total is added by appending a row at the bottom and moving it up to
        ' insertRow, which pushes the current data row down. Setting g to insertRow afterwards
        ' makes the loop continue after that data row. RowData 20 marks rows already handled.
        For g = 2 To GCnt
            If LTrim(RTrim(myform.MSHFlexGrid1.get_TextMatrix(g, 16 + autoIncrement))) <> "" Or myform.MSHFlexGrid1.get_RowData(g) <> "20" Then
                ' The amount is read before any row is inserted, while row g is still the data
                ' row.
                amt = Val(myform.MSHFlexGrid1.get_TextMatrix(g, 6))
                valt = myform.MSHFlexGrid1.get_TextMatrix(g, 14 + autoIncrement)
                insertRow = g
                myform.MSHFlexGrid1.set_RowData(g, 20)
                ' The marker party from unmatched rows is renamed here and again for stock below,
                ' so those rows are grouped consistently under one "OPENING STOCK" header.
                If valt = "0000001AAAAAAAAAA00001111" Then
                    valt = "OPENING STOCK"
                End If
                If valt <> stock Then
                    ' The previous group is closed in this order: company TOTAL, SUPPLIER TOTAL,
                    ' blank spacer, then the new yellow SUPPLIER header. Each total uses the
                    ' values built up for that group.
                    If rowCnt > 1 Then
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        s = myform.MSHFlexGrid1.Rows - 1
                        myform.MSHFlexGrid1.set_RowPosition(s, insertRow)
                        myform.MSHFlexGrid1.set_TextMatrix(insertRow, 0, "TOTAL")
                        myform.MSHFlexGrid1.set_TextMatrix(insertRow, 6, Format(Val(compTotal), "########0.00"))
                        insertRow = insertRow + 1
                    End If
                    If compCnt > 1 Then
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        s = myform.MSHFlexGrid1.Rows - 1
                        myform.MSHFlexGrid1.set_RowPosition(s, insertRow)
                        myform.MSHFlexGrid1.set_TextMatrix(insertRow, 0, "SUPPLIER TOTAL")
                        myform.MSHFlexGrid1.CellFontBold = True
                        myform.MSHFlexGrid1.set_TextMatrix(insertRow, 6, Format(Val(suppTotal), "########0.00"))
                        insertRow = insertRow + 1
                    End If
                    If rowCnt > 0 Then
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        s = myform.MSHFlexGrid1.Rows - 1
                        myform.MSHFlexGrid1.set_RowPosition(s, insertRow)
                        insertRow = insertRow + 1
                    End If
                    myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                    s = myform.MSHFlexGrid1.Rows - 1
                    myform.MSHFlexGrid1.set_RowPosition(s, insertRow)
                    myform.MSHFlexGrid1.set_TextMatrix(insertRow, 0, "SUPPLIER: " & valt)
                    myform.MSHFlexGrid1.row = insertRow
                    myform.MSHFlexGrid1.Col = 0
                    myform.MSHFlexGrid1.CellBackColor = Color.Yellow
                    company = ""
                    prevCompany = ""
                    compCnt = 0
                    insertRow = insertRow + 1
                    rowCnt = 0
                    compTotal = 0
                    suppTotal = 0
                    suppCount = suppCount + 1
                End If

                ' After the insertions, insertRow points at the data row again, so the supplier
                ' and company are read from the row being counted.
                stock = myform.MSHFlexGrid1.get_TextMatrix(insertRow, 14 + autoIncrement)
                If Val(Excel1) = 0 Then
                    company = myform.MSHFlexGrid1.get_TextMatrix(insertRow, 15 + autoIncrement)
                    ' A company change within a supplier adds the previous company's TOTAL (only
                    ' if it had more than one row) and a bold COMPANY header, and restarts the
                    ' company total.
                    If company <> prevCompany Then
                        If rowCnt > 1 Then
                            myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                            s = myform.MSHFlexGrid1.Rows - 1
                            myform.MSHFlexGrid1.set_RowPosition(s, insertRow)
                            myform.MSHFlexGrid1.set_TextMatrix(insertRow, 0, "TOTAL")
                            myform.MSHFlexGrid1.set_TextMatrix(insertRow, 6, Format(Val(compTotal), "########0.00"))
                            insertRow = insertRow + 1
                        End If
                        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1
                        s = myform.MSHFlexGrid1.Rows - 1
                        myform.MSHFlexGrid1.set_RowPosition(s, insertRow)
                        myform.MSHFlexGrid1.set_TextMatrix(insertRow, 0, "COMPANY: " & company)
                        myform.MSHFlexGrid1.row = insertRow
                        myform.MSHFlexGrid1.Col = 0
                        myform.MSHFlexGrid1.CellFontBold = True
                        compCnt = compCnt + 1
                        insertRow = insertRow + 1
                        rowCnt = 0
                        compTotal = 0
                    End If
                    prevCompany = myform.MSHFlexGrid1.get_TextMatrix(insertRow, 15 + autoIncrement)
                End If
                rowCnt = rowCnt + 1
                ' Each data row's amount is added to the company, supplier and grand totals at
                ' once.
                compTotal = Val(compTotal) + Val(amt)
                suppTotal = Val(suppTotal) + Val(amt)
                grandTotal = Val(grandTotal) + Val(amt)
                g = insertRow
                If stock = "0000001AAAAAAAAAA00001111" Then
                    stock = "OPENING STOCK"
                End If
            End If
        Next
        ' The last group's totals are appended at the bottom, since the loop adds totals only when
        ' a new group starts. One extra blank row comes first when the report has a single
        ' supplier and company.
        If rowCnt > 1 Then
            If suppCount <= 1 And compCnt <= 1 Then
                s = myform.MSHFlexGrid1.Rows
                myform.MSHFlexGrid1.Rows = s + 1
            End If
            s = myform.MSHFlexGrid1.Rows
            myform.MSHFlexGrid1.Rows = s + 1
            myform.MSHFlexGrid1.set_TextMatrix(s, 0, "TOTAL")
            myform.MSHFlexGrid1.set_TextMatrix(s, 6, Format(Val(compTotal), "########0.00"))
        End If

        If compCnt > 1 Then
            If suppCount <= 1 Then
                s = myform.MSHFlexGrid1.Rows
                myform.MSHFlexGrid1.Rows = s + 1
            End If
            s = myform.MSHFlexGrid1.Rows
            myform.MSHFlexGrid1.Rows = s + 1
            myform.MSHFlexGrid1.set_TextMatrix(s, 0, "SUPPLIER TOTAL")
            myform.MSHFlexGrid1.set_TextMatrix(s, 6, Format(Val(suppTotal), "########0.00"))
        End If
        ' A grand total appears only when there was more than one supplier, after a blank row.
        If suppCount > 1 Then
            s = myform.MSHFlexGrid1.Rows
            myform.MSHFlexGrid1.Rows = s + 1
            s = myform.MSHFlexGrid1.Rows
            myform.MSHFlexGrid1.Rows = s + 1
            myform.MSHFlexGrid1.set_TextMatrix(s, 0, "GRAND TOTAL")
            myform.MSHFlexGrid1.set_TextMatrix(s, 6, Format(Val(grandTotal), "########0.00"))
        End If

        If Val(Excel1) > 0 Then
            myform.MSHFlexGrid1.set_TextMatrix(0, 15 + autoIncrement, "COMPANY")

            myform.MSHFlexGrid1.set_ColWidth(15 + autoIncrement, 3000)
            myform.MSHFlexGrid1.set_ColAlignment(15 + autoIncrement, 1)
            myform.MSHFlexGrid1.set_ColAlignmentFixed(15 + autoIncrement, 1)

            myform.MSHFlexGrid1.set_ColPosition(14 + autoIncrement, myform.MSHFlexGrid1.get_Cols() - 1)
        End If
        myform.MSHFlexGrid1.Rows = myform.MSHFlexGrid1.Rows + 1

        myform.MSHFlexGrid1.FixedRows = 1
        myform.MSHFlexGrid1.row = 1
        myform.MSHFlexGrid1.Col = 0

        If Val(Excel1) > 0 Then
            myform.MSHFlexGrid1.set_Cols(myform.MSHFlexGrid1.get_Cols() - 2)
        Else
            ' Removing three columns drops the party, company and sort-key helper columns 15 to
            ' 17, leaving columns 0 to 14.
            myform.MSHFlexGrid1.set_Cols(myform.MSHFlexGrid1.get_Cols() - 3)
        End If
        ' Moving column 9 to the end and dropping it, four times, removes SNO, INVNO, S DATE and
        ' INV DATE in turn, because each shifts into position 9. The combined columns 7 and 8,
        ' RACK and COMPOSITION remain.
        myform.MSHFlexGrid1.set_ColPosition(9, myform.MSHFlexGrid1.get_Cols() - 1)

        myform.MSHFlexGrid1.set_Cols(myform.MSHFlexGrid1.get_Cols() - 1)
        myform.MSHFlexGrid1.set_ColPosition(9, myform.MSHFlexGrid1.get_Cols() - 1)
        myform.MSHFlexGrid1.set_Cols(myform.MSHFlexGrid1.get_Cols() - 1)
        myform.MSHFlexGrid1.set_ColPosition(9, myform.MSHFlexGrid1.get_Cols() - 1)
        myform.MSHFlexGrid1.set_Cols(myform.MSHFlexGrid1.get_Cols() - 1)
        myform.MSHFlexGrid1.set_ColPosition(9, myform.MSHFlexGrid1.get_Cols() - 1)
        myform.MSHFlexGrid1.set_Cols(myform.MSHFlexGrid1.get_Cols() - 1)

        myform.Label3.Font = New Font(myform.Label3.Font.Name.ToString, myform.Label3.Font.Size, FontStyle.Bold)

        ' The captions say "COMPOSITION WISE" only when a composition filter was applied.
        If Qcomp.Trim.Length > 0 Then
            myform.Text = "SUPPLIER WISE COMPANY COMPOSITION WISE STOCK EXPIRY REPORT(Near Expiry)"
            myform.Label3.Text = "SUPPLIER WISE COMPANY COMPOSITION WISE STOCK EXPIRY REPORT"
        Else
            myform.Text = "SUPPLIER WISE COMPANY STOCK EXPIRY REPORT(Near Expiry)"
            myform.Label3.Text = "SUPPLIER WISE COMPANY STOCK EXPIRY REPORT"
        End If
        Call JK_Modprogress.JK_CloseProgressbar()
        myform.show()
        Dim sb As Object
        ' The form caption and up to the first 200 characters of the label text are written to the
        ' user log under the logged-in operator.
        Call PmsUtl.WriteUserlog(myform.Text, Mid(myform.Label3.Text, 1, 200), sb, pms.LoginOperator, "", "", "", "", Nothing, 1, 0)
        Fm = Nothing
    End Sub

End Module
