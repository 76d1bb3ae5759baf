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

    ' Windows Based > Sale Report > Party / Bill Wise: the party sale report list of Form11New's Party Bill Wise.
    Public Sub mnupartybill_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnupartybill.Click
        On Error Resume Next
        If PartyBillWiseReportList() Then JK_SettingDisplayBoard(Me, 0)
    End Sub

End Class
