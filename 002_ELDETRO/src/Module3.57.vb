Option Strict Off
Option Explicit On

Partial Module Module3
    ''' <summary>
    ''' Reports > Party Bill Wise (Form11New, Extra1 Party / Bill Wise): needs a Report_Rpt folder under Module1.WArea.
    ''' Offers seven fixed sale reports and any custom ones, and runs the ticked choices. False when nothing was
    ''' offered (no folder, empty list); the caller then leaves its display board as it is.
    ''' </summary>
    Public Function PartyBillWiseReportList() As Boolean

        On Error Resume Next


        Dim clsstr As String = String.Empty 
        Dim StartDate As Date
        Dim EndDate As Date
        StartDate = Pms.cdt1
        EndDate = Pms.cdt2

        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        Dim newname As String
        If Not fso.FolderExists(Module1.WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Function
        End If

        ' temp333 gets exactly one row, so each fixed SELECT in the union gives exactly one list
        ' entry. More rows would repeat the entries, and no rows would drop them.
        Pms.G_Con.Execute("delete from temp333")
        Pms.G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim sn As String = String.Empty

        ' The fixed entries fill grid rows 1 to 7 in this order. Custom reports follow from row 8
        ' and are taken only where remarksstyle is 9008, headline10 starts with SALERPT and
        ' headline1 is not '1'.
        sn = "SELECT 'Party Wise Sale Report' as recordname,'SaleRptPartyWiseSale.rpt' as headline10,'' as Description from temp333 union all SELECT 'PartyWise Details Sale' as recordname,'SaleRptPartyWiseDetails.rpt' as headline10,'' as Description from temp333 Union All SELECT 'PartyWise Sale Summary' as recordname,'SaleRptPartyWiseSummary.rpt' as headline10,'' as Description from temp333 Union All SELECT 'Sales Details' as recordname,'SaleRptDetails.rpt' as headline10,'' as Description from temp333 Union All SELECT 'Sales Register' as recordname,'SaleRptRegister.rpt' as headline10,'' as Description from temp333  Union All SELECT 'Product Sale Summary M. Year' as recordname,'SaleRptSalesSummary_MYear.rpt' as headline10,'' as Description from temp333  Union All SELECT 'Profit On Incl. Rate' as recordname,'SaleRptProfitInclRate.rpt' as headline10,'Bill Wise Report (Payment Basis)' as Description from temp333  Union All select recordname,headline10,line1 as Description from distributionparameter where remarksstyle=9008 AND ucase(LEFT(headline10,7)) = 'SALERPT' AND headline1<>'1'"

        clsstr = "Select Party Bill Wise RPT"
        Call Sk_LoadCusparty(sn, 0, "SELECT REPORT,FILE NAME,DESCRIPTION", "5000,3500,5000", "1,1,1", 2, Pms.G_Con, 1, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, clsstr, "")

        ' A single row is just the header, so nothing was listed.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then
            Exit Function
        End If

        newname = ""
        ' Column 3 holds the .rpt file name. Only the first ticked row among 1 to 7 runs here,
        ' because of the ElseIf chain.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 3)
            RG_SaleReportProdWise()

        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 3)
            RG_SaleReportPartyWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 3)
            RG_SaleReportPartyWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 3)
            RG_SaleReportPartyWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 3)
            RG_SaleReportPartyWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 3)
            MR_MultiYearProductWise(Pms.ADOStrcnn, Pms.D_pwd, Module1.WArea)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1) = 1 Then
            newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 3)
            Call RG_MasterSalePreview(0, 0, 0)

        End If
        ' Cleared so that a preview below runs only when the loop finds a ticked row.
        newname = ""
        Dim i As Integer
        ' The loop starts at row 7, so a ticked "Profit On Incl. Rate" is also previewed here by
        ' file name. If several rows are ticked, the last one wins.
        For i = 7 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 1) = 1 Then
                newname = SK_FrmCusparty.MSHFlexGrid1.TextMatrix(i, 3)
            End If

        Next
        If newname <> "" Then
            RG_MasterSalePreview(newname, 0, 0)
        End If

        ' Puts back the range captured at entry, whatever the report routines did to cdt1 and
        ' cdt2.
        Pms.cdt1 = StartDate
        Pms.cdt2 = EndDate
        PartyBillWiseReportList = True
    End Function
End Module
