Option Strict Off
Option Explicit On
Imports System.Collections.Specialized
Partial Friend Class Extra1
    Inherits System.Windows.Forms.Form

    ' Web Order > Order to Sale Invoice: as Extra1New's, mode 1 of the web order screen turns orders
    ' into sale invoices (Import Web Order above opens it in mode 0).
    Public Sub mnuOrderToSaleInvoice_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOrderToSaleInvoice.Click
        On Error GoTo ErrPart
        Dim xmlUti As New pmsCommonNet4.xmlUtility
        Call xmlUti.pmsShowComfed(G_Con.ConnectionString, 1, ADOStrcnn3)
        Exit Sub
ErrPart:
        MsgBox(Err.Description)
    End Sub

    ' Multi Head > Purchase R and Purchase Register(Supplier): the registers Extra1New's handlers of
    ' the same items load (MR_PurchaseRegisterR_MAIN, MR_PurchaseRegisterParty_main), with D_pwd and
    ' WArea as the purchase registers take them.
    Public Sub mnupurchaser_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurchaser.Click
        Call Extra1PurchaseRegister(False)
    End Sub

    Public Sub mnupurchaseregistersupplier_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupurchaseregistersupplier.Click
        Call Extra1PurchaseRegister(True)
    End Sub

    Private Sub Extra1PurchaseRegister(ByVal SupplierWise As Boolean)
        On Error Resume Next
        Dim Retval As Object
        Dim I, J As Object
        Dim dtfrom, dtTo As Date
        dtfrom = cdt1
        dtTo = cdt2
        Dim SmEss As New PmsSmEssNet.PmsSmEssNet
        Dim extra1 As New Extra1
        Dim extra4 As New Extra1

        If NewWinFlag > 0 Then
            extra1 = extra4
        Else
            extra1 = Me
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
        End If
        If SupplierWise Then
            retval2 = SmEss.MR_PurchaseRegisterParty_main(extra1, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack, DispRecord, LoginOperator, D_pwd, WArea)
        Else
            retval2 = CType(SmEss.MR_PurchaseRegisterR_MAIN(extra1, ADOStrcnn, UseReportDateUniv, dtfrom, dtTo, DispStack, DispRecord, LoginOperator, D_pwd, WArea), ListDictionary)
        End If
        Retval = retval2("2")
        For I = LBound(Retval, 1) To UBound(Retval, 1)
            For J = LBound(Retval, 2) To UBound(Retval, 2)
                DispRecord(I, J) = Retval(I, J)
            Next J
        Next I
        extra1.MSHFlexGrid1.Focus()

        DispStack = retval2("1")
        Dim y As Integer
        y = retval2("1")
        Dim Parameters() As String
        Parameters = Split(DispRecord(y, 0), "|PMS|")
        y = Val(Parameters(2))
        dtfrom = DispRecord(y, Parameters(1))
        dtTo = DispRecord(y, Parameters(1) + 1)
        cdt1 = dtfrom
        cdt2 = dtTo
        JK_SettingDisplayBoard(extra1, 0)
    End Sub

    ' Windows Based > Sale Report > Party / Bill Wise: the party twin of HQtr / Bill Wise
    ' (mnuhqtrbill_Click), with the list of party sale reports Form11New's Party Bill Wise handler offers.
    Public Sub mnupartybill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupartybill.Click
        On Error Resume Next
        Dim D1, D2 As Date
        Dim headline1 As String = String.Empty
        D1 = cdt1
        D2 = cdt2

        Dim Description As String = String.Empty
        Dim fso As New IWshRuntimeLibrary.FileSystemObject
        If Not fso.FolderExists(WArea & "\Report_Rpt") Then
            MsgBox("Report_Rpt Folder Not Found !!!! Create Folder And Paste All Report Rpt File")
            Exit Sub
        End If

        G_Con.Execute("delete from temp333")
        G_Con.Execute("insert into temp333(dinteger)values (1)")

        Dim A As String
        Dim I As Integer
        Description = "SELECT 'Party Wise Sale Report' as recordname,'SaleRptPartyWiseSale.rpt' as headline10,'' as Description from temp333 union all SELECT 'PartyWise Details Sale' as recordname,'SaleRptPartyWiseDetails.rpt' as headline10,'' as Description from temp333 Union All SELECT 'PartyWise Sale Summary' as recordname,'SaleRptPartyWiseSummary.rpt' as headline10,'' as Description from temp333 Union All SELECT 'Sales Details' as recordname,'SaleRptDetails.rpt' as headline10,'' as Description from temp333 Union All SELECT 'Sales Register' as recordname,'SaleRptRegister.rpt' as headline10,'' as Description from temp333  Union All SELECT 'Product Sale Summary M. Year' as recordname,'SaleRptSalesSummary_MYear.rpt' as headline10,'' as Description from temp333  Union All SELECT 'Profit On Incl. Rate' as recordname,'SaleRptProfitInclRate.rpt' as headline10,'Bill Wise Report (Payment Basis)' as Description from temp333  Union All select recordname,headline10,line1 as Description from distributionparameter where remarksstyle=9008 AND ucase(LEFT(headline10,7)) = 'SALERPT' AND headline1<>'1'"
        headline1 = "Select Party Bill Wise RPT"
        Sk_LoadCusparty(Description, 0, "SELECT REPORT,FILE NAME,DESCRIPTION", _
                        "5000,3500,5000", "1,1,1", 2, G_Con, 1, "", "",
                        Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing,
                        Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0,
                        Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N",
                        False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, headline1, "")
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Sub

        A = ""
        If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
            RG_SaleReportProdWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(3, 1) = 1 _
            Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(4, 1) = 1 Or SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(5, 1) = 1 Then
            RG_SaleReportPartyWise()
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(6, 1) = 1 Then
            MR_MultiYearProductWise(ADOStrcnn, D_pwd, WArea)
        ElseIf SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(7, 1) = 1 Then
            RG_MasterSalePreview(0, 0, 0)
        End If

        For I = 7 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 1) = 1 Then
                A = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(I, 3)
            End If
        Next
        If A <> "" Then RG_MasterSalePreview(A, 0, 0)

        cdt1 = D1
        cdt2 = D2
        JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
