' Builds Crystal report previews from SQL assembled in code. Two routines ask for a date range and
' a set of distributors or factories, and a third builds van loading queries from invoice number
' lists supplied by the caller. Each routine opens or receives an ADODB connection, composes
' several SELECT statements, joins them with '::' into one string, and passes that string, a .rpt
' file name and the dates to RG_CustomWinPreview. The date routines share the module-level cdt1
' and cdt2: they seed them from the company year and read them back after Get_Dialog returns, and
' the van loading routine uses whatever values they last held. Selections come from SK_FrmCusparty
' grids filled by sk_LoadCusparty, which must be read before that form is closed.
Imports ADODB
Imports CrystalDecisions.CrystalReports.Engine
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Partial Module Module3

    ''' <summary>
    ''' Previews web orders for chosen distributors over a chosen date range, using either the
    ''' weborder tables or Webordersaved depending on which of the two options is ticked.
    ''' </summary>
    Sub RG_PartyWebOrderPreview()
        ' With On Error Resume Next, a failing statement, such as reading fields from an empty
        ' company table, is skipped and execution carries on, so a failure shows up as empty or
        ' stale values rather than as an error.
        On Error Resume Next
        Dim SDATE, EDATE
        Dim Con As New ADODB.Connection

        Con.Open(ADOStrcnn)
        Dim Fromdate As String = String.Empty
        Dim ToDate As String = String.Empty
        Dim RSHead As String = String.Empty
        Dim Strcon1 As String = String.Empty
        Dim mCaption As String = String.Empty
        Dim Mtitle As String = String.Empty
        Dim Mcode As String = String.Empty
        Dim Remarks As String = String.Empty
        Dim Deductions As String = String.Empty
        Dim PARIVAHANNO As String = String.Empty
        Dim FileNo As String = String.Empty
        Dim Strsql As String = String.Empty
        Dim TRKEY As String = String.Empty
        Dim sql1 As String = String.Empty
        Dim qs As String = String.Empty
        ' cdt1 and cdt2 are module-level dates, and they are overwritten from the company year
        ' just below.
        cdt1 = SDATE
        cdt2 = EDATE
        Dim mCount1 As Integer
        Dim I3 As Integer
        Dim J2 As Integer
        Dim rsyear As New ADODB.Recordset

        ' The company row supplies the financial year bounds that serve as the range before the
        ' date dialog runs.
        sql1 = "SELECT yearfrom, yearto,prefix From company"
        With rsyear
            rsyear.Open(sql1, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cdt1 = rsyear.Fields("yearfrom").Value
            cdt1.AddDays(-1)
            cdt2 = rsyear.Fields("yearto").Value
            cdt1.AddDays(1)
            rsyear.Close()
        End With
        ' A return value of 5 from the date dialog ends the routine without building any report.
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        ' Dates are formatted month first because they are embedded between # signs as SQL date
        ' literals, so 1 April 2024 becomes #04/01/2024#.
        Fromdate = Format(cdt1, "MM/dd/yyyy")
        ToDate = Format(cdt2, "MM/dd/yyyy")
        sql1 = "select pname,pcode from party where accounttype=1 order by pname"
        Mtitle = "Select Distributor Wise Invoice Type"
        sk_LoadCusparty(sql1, 0, "DISTRIBUTOR NAME,CODE", "3000,1", "1,1", 1, Con, 0, "", "", "|SL|DOWNLOAD,SAVED", 1, "", "3000", "1", 2, Con, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Mtitle, "")

        ' Everything below runs only when cbCheckReject is checked after the selection form
        ' returns; otherwise nothing is previewed.
        If SK_FrmCusparty.cbCheckReject.Checked Then
            mCount1 = 0
            qs = ""

            ' A value of 1 in column 1 marks a ticked row, and the column 3 values of ticked rows
            ' are joined with commas, so values 12 and 15 give qs = "12,15" and the filter pcode
            ' in (12,15).
            For I3 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 1) = 1 Then
                    If qs = "" Then
                        qs = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    Else
                        qs = qs & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    End If
                    mCount1 = mCount1 + 1
                End If
            Next


            ' When no row is ticked, the value from every row is used, so an empty selection means
            ' all distributors rather than none.
            If mCount1 = 0 Then
                For I3 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If qs = "" Then
                        qs = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    Else
                        qs = qs & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    End If
                Next
            End If
            J2 = 0
            ' Row 2 is tested after row 1, so if both DOWNLOAD and SAVED are ticked, J2 ends as 2
            ' and the saved orders report is chosen.
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(1, 1) = 1 Then J2 = 1
            If SK_FrmCusparty.MSHFlexGrid2.TextMatrix(2, 1) = 1 Then J2 = 2
            ' Both grids have been fully read at this point, so the form can be closed before the
            ' queries are built.
            SK_FrmCusparty.Close()
            If J2 = 1 Then
                Strsql = "SELECT * FROM company"
                Remarks = "SELECT * FROM temp3"
                ' The order headers are filtered by date and party code, and the RSHead subquery
                ' applies the same filter to the detail lines through their sno values.
                Deductions = "select * from weborder where fordate BETWEEN #" & Fromdate & "# AND #" & ToDate & "# and pcode in (" & qs & ")"
                RSHead = "select sno from weborder where fordate BETWEEN #" & Fromdate & "# AND #" & ToDate & "# and pcode in (" & qs & ")"
                PARIVAHANNO = "SELECT * FROM weborderdetail WHERE  sno IN (" & RSHead & ")"
                FileNo = "SELECT * FROM product"
                TRKEY = "SELECT * FROM party"
            End If
            If J2 = 2 Then
                Strsql = "SELECT * FROM company"
                Remarks = "SELECT * FROM Webordersaved where fordate BETWEEN #" & Fromdate & "# AND #" & ToDate & "# and partycode in (" & qs & ")"
                Deductions = "SELECT * FROM product"
                PARIVAHANNO = "SELECT * FROM party"
                FileNo = "SELECT * FROM VehicleMaster"
                TRKEY = "SELECT * FROM Factorymaster"
            End If
            If J2 = 1 Then
                mCaption = "weborder.rpt"
            End If
            If J2 = 2 Then
                mCaption = "WebOrderManipulation.rpt"
            End If

            ' The six queries are concatenated in a fixed order separated by '::'. The same
            ' variable holds a different query for each report file, so moving an assignment above
            ' changes which query sits in each slot.
            Strcon1 = Strsql & "::" & Remarks & "::" & Deductions & "::" & PARIVAHANNO & "::" & FileNo & "::" & TRKEY
            ' The caption shows one date when the range is a single day, such as 05/04/24, and
            ' otherwise a range such as 01/04/24 To 31/03/25.
            If cdt1 = cdt2 Then
                Mcode = Format(cdt1, "dd/MM/yy")
            Else
                Mcode = Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
            End If
            RG_CustomWinPreview((Strcon1), mCaption, cdt1, cdt2, Mcode, 0, True)
            SK_FrmCusparty.Close()
        End If
    End Sub
    ''' <summary>
    ''' Previews the total quantity ordered per factory and product for chosen factories over a
    ''' chosen date range. It follows the same dialog and selection steps as the web order preview,
    ''' but uses a single list.
    ''' </summary>
    Sub RG_ProductOrderPreview()
        On Error Resume Next
        Dim SDATE, EDATE
        Dim Con As New ADODB.Connection

        Con.Open(ADOStrcnn)
        Dim Fromdate As String = String.Empty
        Dim ToDate As String = String.Empty
        Dim Remarks As String = String.Empty
        Dim Strcon1 As String = String.Empty
        Dim Mcode As String = String.Empty
        Dim qs As String = String.Empty
        Dim Deductions As String = String.Empty
        Dim Mtitle As String = String.Empty
        Dim PARIVAHANNO As String = String.Empty
        Dim TRKEY As String = String.Empty
        Dim sql1 As String = String.Empty
        cdt1 = SDATE
        cdt2 = EDATE
        Dim mCount1 As Integer
        Dim I3 As Integer
        Dim rsyear As New ADODB.Recordset

        sql1 = "SELECT yearfrom, yearto,prefix From company"
        With rsyear
            rsyear.Open(sql1, Con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockUnspecified)
            cdt1 = rsyear.Fields("yearfrom").Value
            cdt1.AddDays(-1)
            cdt2 = rsyear.Fields("yearto").Value
            cdt1.AddDays(1)
            rsyear.Close()
        End With
        If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then Exit Sub
        Fromdate = Format(cdt1, "MM/dd/yyyy")
        ToDate = Format(cdt2, "MM/dd/yyyy")
        sql1 = "select Sname,sno from Factorymaster order by sno"
        Mtitle = "Select Factory Wise RPT"
        sk_LoadCusparty(sql1, 0, "FACTORY NAME,CODE", "3000,1", "1,1", 1, Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Mtitle, "")

        If SK_FrmCusparty.cbCheckReject.Checked Then
            mCount1 = 0
            qs = ""

            ' The column 3 values of ticked factory rows are joined with commas. If no row is
            ' ticked, the loop below falls back to every row.
            For I3 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 1) = 1 Then
                    If qs = "" Then
                        qs = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    Else
                        qs = qs & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    End If
                    mCount1 = mCount1 + 1
                End If
            Next


            If mCount1 = 0 Then
                For I3 = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                    If qs = "" Then
                        qs = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    Else
                        qs = qs & "," & SK_FrmCusparty.MSHFlexGrid1.TextMatrix(I3, 3)
                    End If
                Next
            End If
            SK_FrmCusparty.Close()
            ' The LEFT JOINs keep order lines that have no matching factory or product, with a
            ' null name in those columns. Grouping by factory name, product number and product
            ' name sums the quantity of one product at one factory across all orders in the range.
            Remarks = "SELECT Factorymaster.Sname, OrderIndetail.pno1, Sum(OrderIndetail.quantity) AS qty, product.pname " & _
                                              "FROM ((OrderIn LEFT JOIN OrderIndetail ON OrderIn.sno = OrderIndetail.sno) LEFT JOIN Factorymaster ON OrderIndetail.FactoryNo = Factorymaster.Sno) LEFT JOIN product ON OrderIndetail.pno1 = product.pno1 " & _
                                              "where orderin.date BETWEEN #" & Fromdate & "# AND #" & ToDate & "# AND OrderIndetail.FactoryNo in (" & qs & ") " & _
                                              "GROUP BY Factorymaster.Sname, OrderIndetail.pno1,  product.pname ORDER BY Factorymaster.Sname,product.pname"

            Deductions = "SELECT * FROM product"
            PARIVAHANNO = "SELECT * FROM unit"
            TRKEY = "SELECT * FROM company"

            ' Four queries are passed in this order: the aggregated order data first, then
            ' product, unit and company.
            Strcon1 = Remarks & "::" & Deductions & "::" & PARIVAHANNO & "::" & TRKEY

            If cdt1 = cdt2 Then
                Mcode = Format(cdt1, "dd/MM/yy")
            Else
                Mcode = Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
            End If
            RG_CustomWinPreview((Strcon1), "factoryProduct_order.rpt", cdt1, cdt2, Mcode, 0, True)
            SK_FrmCusparty.Close()
        End If
    End Sub
    ''' <summary>
    ''' Previews the van loading report for sales (P_RTYPE 1), transfers out (2) or both together
    ''' (3), using invoice number lists that the caller supplies as text.
    ''' </summary>
    Public Sub Sk_VanLoadingReportOnCrystal_250310(ByRef P_RptName As Object, ByRef P_RTYPE As Object, ByRef P_SALEINVNO As Object, ByRef P_TOUTINVNO As Object, ByRef Con As ADODB.Connection)
        On Error Resume Next
        Dim Rpttitle
        Dim testvar As String = String.Empty
        Dim DTELDT As String = String.Empty
        Dim DTELDL As String = String.Empty
        Dim DTELHT As String = String.Empty
        Dim Detail As String = String.Empty
        Dim tout As String = String.Empty
        Dim Head As String = String.Empty
        Dim sl1 As String = String.Empty
        Dim F1 As String = String.Empty
        Dim V1 As String = String.Empty
        Dim SDTYPE1 As String = String.Empty
        Dim GRIDDATA As String = String.Empty
        Dim RETURN1N2 As String = String.Empty
        Dim COMPANY As String = String.Empty
        Dim REGION As String = String.Empty
        Dim PRODUCT As String = String.Empty
        Dim PARTY As String = String.Empty
        Dim PARTY1 As String = String.Empty
        Dim DTELHL As String = String.Empty
        Dim heads As String = String.Empty

        Dim Crp As New CRAXDDRT.Application
        Dim FRM As Sk_FrmReport = Sk_FrmReport
        FRM.Text = "Print Preview"
        'Code for Vanloading shifted to Crystal vanloading.rpt
        If P_RTYPE = 1 Then
            ' The invoice list is inserted as is inside IN (...), so it must already be a valid
            ' comma-separated list, such as "101,102".
            heads = "Select Sale.* From Sale Where Sale.Invno In (" & P_SALEINVNO & ")"
            DTELHL = "Select Saledetail.* From Saledetail Where Saledetail.Invno In (" & P_SALEINVNO & ")"
            PARTY1 = "Select * From Party"
            PARTY = "Select * From Party"
            PRODUCT = "Select * From Product"
            REGION = "Select * From District"
            COMPANY = "Select * From Company"
            ' Returns are matched by creditno against the same invoice numbers as the headers.
            RETURN1N2 = "Select Salesreturndetail.* From Salesreturndetail Where Salesreturndetail.creditno In (" & P_SALEINVNO & ")"
            GRIDDATA = "Select * From GridData"
            SDTYPE1 = "Select * From [unit]"
        ElseIf P_RTYPE = 2 Then
            heads = "Select Transferout.* From Transferout Where Transferout.Invno In (" & P_TOUTINVNO & ")"
            DTELHL = "Select Transferoutdetail.* From Transferoutdetail Where Transferoutdetail.Invno In (" & P_TOUTINVNO & ")"
            PARTY1 = "Select * From Party"
            PARTY = "Select * From PArty"
            PRODUCT = "Select * From Product"
            REGION = "Select * From District"
            COMPANY = "Select * From Company"
            RETURN1N2 = "Select Toutreturndetail.* From Toutreturndetail Where Toutreturndetail.creditno In (" & P_TOUTINVNO & ")"
            GRIDDATA = "Select * From GridData"
            SDTYPE1 = "Select * From [unit]"
        ElseIf P_RTYPE = 3 Then
            ' Each pair of Sale-side and Transferout-side tables gets one column list from
            ' Sk_TblSameFld. That list is used on both sides of its UNION, so both halves select
            ' the same columns.
            V1 = Sk_TblSameFld("Sale", "Transferout", Con)
            F1 = Sk_TblSameFld("Saledetail", "Transferoutdetail", Con)
            sl1 = Sk_TblSameFld("Salesreturndetail", "Toutreturndetail", Con)
            Head = "Select " & V1 & " From Sale Where Invno In (" & P_SALEINVNO & ")"
            tout = "Select " & V1 & " From Transferout Where Invno In (" & P_TOUTINVNO & ")"
            ' UNION also drops rows that are identical in every selected column, across the two
            ' halves.
            heads = Head & " UNION " & tout & "" & ""
            Detail = "Select " & F1 & " From Saledetail Where Invno In (" & P_SALEINVNO & ")"
            DTELHT = "Select " & F1 & " From Transferoutdetail Where Invno In (" & P_TOUTINVNO & ")"
            DTELHL = Detail & " UNION " & DTELHT & "" & ""
            PARTY1 = "Select * From Party"
            PARTY = "Select * From Party"
            PRODUCT = "Select * From Product"
            REGION = "Select * From District"
            COMPANY = "Select * From Company"
            DTELDL = "Select " & sl1 & " From Salesreturndetail Where Creditno In (" & P_SALEINVNO & ")"
            DTELDT = "Select " & sl1 & " From Toutreturndetail Where Creditno In (" & P_TOUTINVNO & ")"
            RETURN1N2 = DTELDL & " UNION " & DTELDT & "" & ""
            GRIDDATA = "Select * From GridData"
            SDTYPE1 = "Select * From [unit]"
        End If
        ' Ten queries are joined with '::' in a fixed order: header, detail, two party copies,
        ' product, district, company, returns, grid data and units. Any other P_RTYPE value leaves
        ' every segment empty.
        testvar = heads & "::" & DTELHL & "::" & PARTY1 & "::" & PARTY & "::" & PRODUCT & "::" & REGION & "::" & COMPANY & "::" & RETURN1N2 & "::" & GRIDDATA & "::" & SDTYPE1 & ""
        Rpttitle = "Van Loading Report From " & Format(cdt1, "dd/MM/yy") & " To " & Format(cdt2, "dd/MM/yy")
        ' The date arguments are the module-level cdt1 and cdt2 as last set elsewhere, because
        ' this routine does not assign them.
        RG_CustomWinPreview((testvar), "VANLOADING.rpt", cdt1, cdt2, "", 3, True)
        SK_FrmCusparty.Close()
        FRM = Nothing
    End Sub
End Module
