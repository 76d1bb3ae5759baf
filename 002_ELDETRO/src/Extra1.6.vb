' Menu handlers on the Extra1 form that run GST, HSN, headquarter sale and price list reports,
' plus a web order import. Each report handler fills a picker through Sk_LoadCusparty and reads
' SK_FrmCusparty.MSHFlexGrid1 to find the ticked row, which holds 1 in column 1. It then calls the
' matching report routine and refreshes the form with JK_SettingDisplayBoard. All of them share
' the date range cdt1/cdt2 with other code: the HSN handlers replace it with dates taken from
' DispRecord, and the other report handlers put back the values they saw on entry. Handlers that
' build a picker from SQL first reset temp333 to one row.
Option Strict Off
Option Explicit On
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.IO.StringReader
Imports IWshRuntimeLibrary
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Offers two purchase reports, HSN summary (grid row 1) or HSN bill copy date wise (grid row
    ''' 2), and copies the chosen report's output into the shared DispRecord grid.
    ''' </summary>
    Public Sub mnugstpurchasereport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugstpurchasereport.Click

        On Error Resume Next
        Dim retval As Object
        Dim d1, d2 As Date
        Dim arr As Object
        Dim ii As Object
        Dim jj As Object
        Dim SL As Integer
        Dim TR() As String

        Dim headline1 As String = String.Empty
        Dim Description As String = String.Empty

        d1 = cdt1
        d2 = cdt2
        Dim sm As Object = New PmsSmEssNet.PmsSmEssNet


        headline1 = "|SL|HSN Summary,HSN Bill Copy Date Wise"
        Description = "Select HSN Summary Or Bill Wise Report"
        Sk_LoadCusparty(headline1, 1, "SELECT TYPE", "5000", "1", 2, G_Con, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                        False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Description, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        ' get_TextMatrix returns text, and with Option Strict Off it is compared to 1 as a number.
        ' Row 1 is tested first, so if both rows are ticked the summary runs.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then

            retval = sm.RG_PurchaseHSNSummary_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            ' retval2 is not declared here, so it is shared with the rest of the class, and the
            ' lines after End If read from it.
            retval2 = retval

            ' Item("2") holds a two-dimensional array. It is copied cell by cell using its own
            ' bounds, so DispRecord must be at least that large in both dimensions or the copy
            ' fails and is skipped by Resume Next.
            arr = retval2.Item("2")
            For ii = LBound(arr, 1) To UBound(arr, 1)
                For jj = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(ii, jj) = arr(ii, jj)
                Next jj
            Next ii


        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then

            retval = sm.RG_HSNPurcahseCopyDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)
            retval2 = retval

            arr = retval2.Item("2")
            For ii = LBound(arr, 1) To UBound(arr, 1)
                For jj = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(ii, jj) = arr(ii, jj)
                Next jj
            Next ii


        End If

        ' Item("1") is the new stack position. It is also used as a DispRecord row whose column 0
        ' holds a "|PMS|"-separated descriptor: field 2 is the row and field 1 is the column of
        ' the from date, and the to date sits in the next column. Example: "x|PMS|3|PMS|7" gives
        ' TR(1)="3" and TR(2)="7", so the dates come from DispRecord(7,3) and DispRecord(7,4).
        DispStack = retval2.Item("1")
        SL = retval2.Item("1")
        TR = Split(DispRecord(SL, 0), "|PMS|")
        SL = Val(TR(2))
        ' D1 and d1 are the same variable, since VB names ignore case. "3" + 1 adds numerically
        ' here and gives 4.
        D1 = DispRecord(SL, TR(1))
        D2 = DispRecord(SL, TR(1) + 1)
        ' The report's own dates become the shared range, so the next report opens with them.
        cdt1 = d1
        cdt2 = d2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Lists three electronic ledger reports. Only grid rows 1 and 2 are dispatched here, to the
    ''' cash and credit ledger routines.
    ''' </summary>
    Public Sub mnugstreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugstreport.Click

        On Error Resume Next
        Dim C1 As Date
        Dim C2 As Date

        Dim headline1 As String = String.Empty
        Dim Description As String = String.Empty
        Dim fso As FileSystemObject

        C1 = cdt1
        C2 = cdt2

        fso = New FileSystemObject
        ' Stops before touching the database when WArea has no Report_Rpt folder.
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        ' Leaves temp333 with exactly one row, so each literal SELECT ... from temp333 in the
        ' union yields one picker row. An empty table would list nothing, and extra rows would
        ' repeat every choice.
        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim A As String
        Dim SM As Object
        SM = New PmsSmEssNet.PmsSmEssNet


        A = ""
        'SELECT ELECTRONIC CASH REPORT FROM TABLE NAME 
        headline1 = "SELECT 'Electronic Cash Ledger' as recordname,'ECL1.rpt' as headline10,'' as Description from temp333 union all" & _
                    " SELECT 'Electronic Credit Ledger of Registered Person' as recordname,'ECL2.rpt' as headline10,'' as Description from temp333 Union All" & _
                    " SELECT 'Electronic Liability Register of Registered Person' as recordname,'ELR.rpt' as headline10,'' as Description from temp333 "
        Description = "Select Electronic Cash / Credit RPT"
        ' The three selected columns, recordname, headline10 and Description, line up with the
        ' three header titles and the three widths given here.
        Sk_LoadCusparty(headline1, 0, "SELECT REPORT,FILE NAME,DESCRIPTION", _
                        "5000,3500,5000", "1,1,1", 2, G_Con, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                        False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Description, "")

        If Not SK_FrmCusparty.cbCheckReject.Checked Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            RG_Electronic_Cash_Ledger()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            RG_Electronic_Credit_Ledger()
        End If
        ' Restores the range saved on entry, so date changes made while the report ran do not
        ' persist.
        cdt1 = C1
        cdt2 = C2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Sale counterpart of the purchase HSN handler. It clears the form with Extra1Clear first and
    ''' stores the report result straight into retval2.
    ''' </summary>
    Public Sub mnugstsalereport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnugstsalereport.Click

        On Error Resume Next
        Dim d1, d2 As Date
        Dim arr As Object
        Dim ii As Object
        Dim jj As Object
        Dim SL As Integer
        Dim TR() As String

        Dim headline1 As String = String.Empty
        Dim Description As String = String.Empty

        On Error Resume Next

        Extra1Clear()

        Dim pms1 As New PmsSmEssNet.PmsSmEssNet


        d1 = cdt1
        d2 = cdt2
        headline1 = "|SL|HSN Summary,HSN Bill Copy Date Wise"
        Description = "Select HSN Summary Or Bill Wise Report"
        Sk_LoadCusparty(headline1, 1, "SELECT TYPE", "5000", "1", 2, G_Con, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                        False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Description, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then

            ' Row 1 gives the commodity wise sale summary and row 2 the HSN bill copy date wise
            ' report. In both cases Item("2") is copied into DispRecord as in the purchase
            ' handler.
            retval2 = pms1.RG_CommodityWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            arr = retval2.Item("2")
            For ii = LBound(arr, 1) To UBound(arr, 1)
                For jj = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(ii, jj) = arr(ii, jj)
                Next jj
            Next ii


        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then

            retval2 = pms1.RG_HSNBillCopyDateWise_Main(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator)

            arr = retval2.Item("2")
            For ii = LBound(arr, 1) To UBound(arr, 1)
                For jj = LBound(arr, 2) To UBound(arr, 2)
                    DispRecord(ii, jj) = arr(ii, jj)
                Next jj
            Next ii


        End If

        ' Same descriptor decoding as the purchase handler: the stack row's column 0 points to the
        ' row and columns that hold the new from and to dates.
        DispStack = retval2.Item("1")
        SL = retval2.Item("1")
        TR = Split(DispRecord(SL, 0), "|PMS|")
        SL = Val(TR(2))
        d1 = DispRecord(SL, TR(1))
        d2 = DispRecord(SL, TR(1) + 1)
        cdt1 = d1
        cdt2 = d2
        SK_FrmCusparty.Close()
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Builds the headquarter sale picker from five fixed reports plus any distributionparameter
    ''' rows with remarksstyle 9008, headline10 starting with SALEHQTR in any case, and headline1
    ''' not '1'. Here Description holds the SQL and headline1 the caption.
    ''' </summary>
    Public Sub mnuhqtrbill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuhqtrbill.Click
        On Error Resume Next
        Dim D1, D2 As Date
        Dim headline1 As String = String.Empty
        D1 = cdt1
        D2 = cdt2

        Dim Description As String = String.Empty
        Dim fso As FileSystemObject

        fso = New FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")


        Dim A As String
        Dim I As Integer

        'SELECT HQTR BILL WISE & ITEM WISE SALE REPORT FROM TABLE NAME
        Description = "SELECT 'HQtr / Bill Wise Sale Report' as recordname,'SaleHqtrBillWise.rpt' as headline10,'' as Description from temp333 union all" & _
                      " SELECT 'HQtr / Item Wise Sale Report [SUMMARY]' as recordname,'SaleHqtrSummary.rpt' as headline10,'' as Description from temp333 UNION ALL" & _
                      " SELECT 'HQtr / Item Wise Sale Report [DETAIL]' as recordname,'SaleHqtrDetail.rpt' as headline10,'' as Description from temp333 Union All" & _
                      " SELECT 'All Zones Sale Summary Multi Year' as recordname,'SaleHqtrAllZoneSummary.rpt' as headline10,'' as Description from temp333 Union All" & _
                      " SELECT 'HQtr / Party / Product Sale Summary M.Year' as recordname,'SaleHqtrSalesSummary_MYear.rpt' as headline10,'' as Description from temp333  UNION ALL" & _
                      " select recordname,headline10,line1 as Description from distributionparameter where remarksstyle=9008 AND ucase(LEFT(headline10,8)) = 'SALEHQTR' AND headline1<>'1'"

        headline1 = "Select HQtr Bill Wise RPT"
        Sk_LoadCusparty(Description, 0, "SELECT REPORT,FILE NAME,DESCRIPTION", _
                        "5000,3500,5000", "1,1,1", 2, G_Con, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                        False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, headline1, "")

        A = ""

        ' Only the first ticked row among rows 1 to 5 runs its routine. Rows 4 and 5 pass the
        ' connection string, password and work area to the multi-year routines.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then

            ' A takes column 3 of the chosen row, but it is set to "" again before it is next
            ' read.
            A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 3)
            RG_SaleReportHqtrWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
            A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 3)
            ar_SaleReportHqtrItemWiseSummary()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 Then
            A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 3)
            ar_SaleReportHqtrItemWiseDetail()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Then
            A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 3)
            MR_MultiYear(ADOStrcnn, D_pwd, WArea)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then
            A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 3)
            MR_MultiHqtrParty_Product(ADOStrcnn, D_pwd, WArea)
        End If

        A = ""
        ' Rows from 6 onward come from distributionparameter. The loop keeps the last ticked one,
        ' so if rows 7 and 9 are both ticked, A is row 9's column 3. A fixed report and a custom
        ' report can both run from one pick.
        For I = 6 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then
                A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 3)
            End If
        Next
        ' The master sale preview runs only when a custom row was ticked and its column 3 is not
        ' empty.
        If A <> "" Then RG_MasterSalePreview(A, 1, 0)


        ' Puts back the range saved on entry.
        cdt1 = D1
        cdt2 = D2
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Opens the web order import screen with the ADO connection string. Unlike the report
    ''' handlers, any error jumps to ER and its description is shown.
    ''' </summary>
    Public Sub mnuImportWebOrder_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuImportWebOrder.Click
        On Error GoTo ER
        Dim pms As pmsCommonNet4.xmlUtility
        pms = New pmsCommonNet4.xmlUtility
        pms.pmsShowComfed(G_Con.ConnectionString, 0, "")
        Exit Sub
ER:
        MsgBox(Err.Description)
    End Sub
    ''' <summary>
    ''' Price list handler. It follows the same folder check, temp333 reset, picker and date restore
    ''' pattern as the ledger handler.
    ''' </summary>
    Public Sub mnulisting_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnulisting.Click

        On Error Resume Next

        Dim C1 As Date
        Dim C2 As Date
        Dim headline1 As String = String.Empty
        Dim Description As String = String.Empty
        Dim fso As FileSystemObject

        C1 = cdt1
        C2 = cdt2

        fso = New FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim A As String
        A = ""
        ' A single fixed choice given as text, like the HSN pickers, with an empty column header.
        headline1 = "|SL|Price List"
        Description = "Select Price List RPT"
        Sk_LoadCusparty(headline1, 1, "", "4000", "1", 2, G_Con, 0, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                        False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, Description, "")

        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        ' Only grid row 1 exists, so the group wise price list runs only when it is ticked.
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            RG_PriceListGroupWise()
        End If

        cdt1 = C1
        cdt2 = C2
        JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
