' Lets the user pick a report type from a selection list and then builds that report on this form
' or on a fresh Form11. The handler fills the selector through Sk_LoadCusparty and reads which row
' of its grid is marked. For most choices it then calls a report routine from PmsEssacNet or
' PmsEssReportNet, using the current period held in cdt1 and cdt2. The result's entry "2" is
' copied cell by cell into DispRecord, and its entry "1" names the row used to restore the period
' and DispStack. The selector must stay open while its grid is read, and it is closed only at the
' end.
Option Strict Off


Imports Microsoft.VisualBasic.Compatibility
Imports System.Math
Imports System
Imports PmsEssReportNet
Imports PmsEssacNet
Imports PmsGstValidationDll
Imports System.Web

Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    Public Sub mnuaccountbooksroad_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbooksroad.Click
        ' With On Error Resume Next, any statement that raises an error is skipped and the handler
        ' carries on, so a failed report call leaves retval2, x and DispRecord holding whatever
        ' they held before.
        On Error Resume Next
        ' These are declared as Object so that LBound, UBound and x(i, j) are resolved at run time
        ' against whatever array the report returns.
        Dim x, i, j As Object
        Dim dt1, dt2 As Date
        Dim datfilepath As String = String.Empty
        Dim p() As String
        Dim q As Integer
        Form11Clear()


        ' datfilepath is used here only as the caption text handed to Sk_LoadCusparty as its
        ' second-to-last argument.
        datfilepath = "Select Register OR Invoice Type Accounts Report"
        ' The list string carries eight comma-separated entries, and the branches below test rows
        ' 1 to 8 of the selector grid.
        Call Sk_LoadCusparty("|SL|Register,Vat In-Out Register, Commodity / Bill Wise ,Qtr Report,Commodity Wise Sale,Commodity Wise Purchase,Commodity Wise Sale Register,Commodity Register [ Supplier ]", 1, "SELECT TYPE", "5000", "1", 2, G_Con, 0, "", "", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, datfilepath, "")

        ' A grid with a single row has no entries to choose from, so the selector is closed and
        ' nothing runs.
        If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then SK_FrmCusparty.Close() : Exit Sub
        ' cbCheckReject must be ticked for the selection to be acted on; otherwise the handler
        ' returns here.
        If SK_FrmCusparty.cbCheckReject.Checked = False Then Exit Sub
        Dim FrmObj As New Form11
        Dim cFrmNew As New Form11
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim objess As New PmsEssacNet.PmsEssac4

        Dim FGenPrint As New Form11

        ' Val turns the cell text into a number, and non-numeric text gives 0, so a row counts as
        ' chosen only when column 1 reads 1. Rows are tested top to bottom, and the first match
        ' wins.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2
            ' When NewWinFlag is positive, the report is written into cFrmNew, a new Form11,
            ' rather than into this form. FrmObj and cFrmNew then refer to the same instance.
            If NewWinFlag > 0 Then
                FrmObj = cFrmNew
                retval2 = objess.Form11Registers(FrmObj, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, D_pwd, Module1.WArea, "", "", 0, 0)
                x = retval2("2")

                ' The copy uses the bounds of x, so DispRecord must be at least as large in both
                ' dimensions. For a 0..3 by 0..9 result, 40 cells are written and the rest of
                ' DispRecord is left unchanged.
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                cFrmNew.MSHFlexGrid1.Focus()
            Else
                ' Form11Clear runs and both combo boxes are hidden before the report routine
                ' receives Me as its target.
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False
                retval2 = objess.Form11Registers(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, D_pwd, Module1.WArea, "", "", 0, 0)
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2
            If NewWinFlag > 0 Then
                FrmObj = cFrmNew
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                cFrmNew.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2
            If NewWinFlag > 0 Then
                FrmObj = cFrmNew
            Else
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False
                MSHFlexGrid1.Focus()
            End If
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2
            If NewWinFlag > 0 Then
                FrmObj = cFrmNew
                retval2 = obj.RG_TaxQTRreport(FrmObj, ADOStrcnn, dt1, dt2)
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                cFrmNew.MSHFlexGrid1.Focus()
            Else
                Call Form11Clear() : Combo1.Visible = False : Combo2.Visible = False
                obj.RG_TaxQTRreport(Me, ADOStrcnn, dt1, dt2)
                MSHFlexGrid1.Focus()
            End If
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(5, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2
            If NewWinFlag > 0 Then
                FrmObj = cFrmNew
                retval2 = obj.RG_CommodityWiseSale_Main(FrmObj, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                cFrmNew.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False
                retval2 = obj.RG_CommodityWiseSale_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator)
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(6, 1)) = 1 Then
            dt1 = cdt1
            dt2 = cdt2
            If NewWinFlag > 0 Then
                FrmObj = cFrmNew
                retval2 = obj.RG_CommodityWisePurchase_Main(FrmObj, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                cFrmNew.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False : Combo2.Visible = False
                retval2 = obj.RG_CommodityWisePurchase_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
                x = retval2("2")
                For i = LBound(x, 1) To UBound(x, 1)
                    For j = LBound(x, 2) To UBound(x, 2)
                        DispRecord(i, j) = x(i, j)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(7, 1)) = 1 Then
            ' The last two report types always draw on this form, whatever NewWinFlag holds.
            Call Form11Clear()
            dt1 = cdt1
            dt2 = cdt2
            Combo1.Visible = False : Combo2.Visible = False
            retval2 = objess.RG_CommodityWiseSaleRegister(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        ElseIf Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(8, 1)) = 1 Then
            Call Form11Clear()
            dt1 = cdt1
            dt2 = cdt2
            Combo1.Visible = False : Combo2.Visible = False

            retval2 = objess.RG_SupplierWiseCommodityRegister_Main(Me, ADOStrcnn, UseReportDateUniv, dt1, dt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            x = retval2("2")
            For i = LBound(x, 1) To UBound(x, 1)
                For j = LBound(x, 2) To UBound(x, 2)
                    DispRecord(i, j) = x(i, j)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Entry "1" of the result serves both as the new DispStack and as the DispRecord row q
        ' whose cells hold the report period.
        DispStack = retval2("1")
        q = retval2("1")
        ' Column 0 of row q is text split on "|PMS|", and its second piece is a column number. For
        ' example, "X|PMS|5" reads dt1 from DispRecord(q, 5). Because Option Strict Off lets "5" +
        ' 1 become 6, it reads dt2 from DispRecord(q, 6).
        p = Split(DispRecord(q, 0), "|PMS|")
        dt1 = DispRecord(q, p(1))
        dt2 = DispRecord(q, p(1) + 1)
        ' Storing the dates back into cdt1 and cdt2 makes the next report run start from the
        ' period this report used.
        cdt1 = dt1
        cdt2 = dt2
        ' This is called with Me and 0 only after DispStack, DispRecord and the period have been
        ' updated.
        JK_SettingDisplayBoard(Me, 0)
        ' The selector is closed last because every branch above reads its grid.
        SK_FrmCusparty.Close()

    End Sub

End Class
