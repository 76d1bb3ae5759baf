' Handles drill-down from the grid on this form: a double-clicked cell's text is looked up first
' as a group account, then as a party, then parsed as a voucher reference such as "SALE - 1234".
' Each recognised case pushes a five-column entry onto the shared DispStack/DispRecord navigation
' stack: label, form, the cdt1/cdt2 period, and a key. It then opens the matching ledger or entry
' screen through MDIForm1 menu handlers. A separate handler moves a dragged grid column to the
' column under the mouse.
Option Strict Off
Option Explicit On

Imports pmsCommonNet4v2.pms
Imports Newtonsoft.Json.Linq
Imports pmsgstvaliddll.pmsgstvaliddll.clsGstValidation
Imports System.Net.Http
Imports Newtonsoft.Json
Imports PmsGuidSourceNet4v2.PmsGuidSourceNet4v2
Imports Microsoft.Office.Interop.Access
Imports PmsUserRightsNet4
Imports System.Runtime.InteropServices
Imports PmsSmEssNet4v2
Imports PmsEssReportNet4v2
Imports PmsMGTReportNet4
Imports PmsEssReport2Net4v2
Imports PmsEssacNet4v2

Partial Friend Class Extra1New
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lookup order sets precedence: text that is a group account wins over a party name, and both
    ''' win over a voucher prefix. So a party named like "SALE - x" would open as a ledger, not a
    ''' sale.
    ''' </summary>
    Private Sub MSHFlexGrid1_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MSHFlexGrid1.DblClick

        ' Any failure, such as a missing field or a form control not yet loaded, is skipped
        ' silently and execution continues with the next statement.
        On Error Resume Next
        ' The index must be chosen before Seek, which searches only on the current index.
        Mytable20.Index = "groupaccount2"
        Dim lname, sname As Object
        Dim searchstring, tstring As Object
        Dim x As Object
        Dim y As Object

        ' Only the cell under the current Row/Col is used, so which cell was double-clicked
        ' decides what opens.
        searchstring = MSHFlexGrid1.get_TextMatrix(MSHFlexGrid1.Row, MSHFlexGrid1.Col)

        ' x defaults to the form holding the active control. The voucher branches store it as the
        ' form to return to, while the account and party branches replace it with Form11.
        y = Me.ActiveControl.FindForm.Text
        x = Me.ActiveControl.FindForm

        Mytable20.Seek("=", searchstring)
        If Not Mytable20.NoMatch Then
            x = Form11
            ' The counter is advanced before writing, so DispStack always points at the newest
            ' entry.
            DispStack = DispStack + 1
            DispRecord(DispStack, 0) = "TrailBalance "
            DispRecord(DispStack, 1) = x
            DispRecord(DispStack, 2) = CStr(cdt1)
            DispRecord(DispStack, 3) = CStr(cdt2)
            DispRecord(DispStack, 4) = Str(Mytable20.Fields("groupaccno").Value)
        Else
            ' Only reached when the text is not a group account; Mytable3 is switched to its
            ' "party2" index before seeking.
            Mytable3.Index = "party2"
            Mytable3.Seek("=", searchstring)
            If Not Mytable3.NoMatch Then
                x = Form11
                DispStack = DispStack + 1
                DispRecord(DispStack, 0) = "Ledger "
                DispRecord(DispStack, 1) = x
                DispRecord(DispStack, 2) = CStr(cdt1)
                DispRecord(DispStack, 3) = CStr(cdt2)
                DispRecord(DispStack, 4) = Str(Mytable3.Fields("pcode").Value)
                ' The trailing 0 and the cdt1/cdt2 period are passed straight through to Ledger,
                ' which shows the matched party's pcode on Form11.
                Ledger(x, cdt1, cdt2, Mytable3.Fields("pcode").Value, 0)
            Else
                ' tstring holds the position of the first hyphen; 0 means no hyphen, and then
                ' nothing opens.
                tstring = InStr(searchstring, "-")
                If tstring > 0 Then
                    ' Example "SALE - 1234": the hyphen is at 6, sname is "SALE " trimmed to
                    ' "SALE", and lname is " 1234" trimmed to "1234".
                    sname = LTrim(RTrim((Mid(searchstring, 1, tstring - 1))))
                    lname = LTrim(RTrim((Mid(searchstring, tstring + 1))))
                    ' The prefix is upper-cased, so "jrl - 5" also matches. An unlisted prefix
                    ' falls through every branch and does nothing.
                    If LTrim((UCase(sname))) = LTrim(RTrim(UCase("JRL"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Journal Modify"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        ' Column 4 here receives tstring, the hyphen position found above, as in
                        ' every voucher branch below.
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnuaccjouent_Click(Nothing, New System.EventArgs())
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("VHR"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Voucher Modify"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnumonvocmain_Click(Nothing, New System.EventArgs())
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("MRT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Receipt Modify"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        ' The rights check for the entry menu runs against Form8 before the edit
                        ' menu opens it, so the form's controls reflect the operator's rights.
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnuaccmoneyent, Form8, 0, 0)
                        MDIForm1.mnuaccmoneyedit_Click()
                        ' Setting the number only after the menu handler has shown Form8 ensures
                        ' it lands on the opened form.
                        Form8.Text1.Text = lname
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("SALE"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Sale Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnusaleent, Form3, 0, 0)
                        MDIForm1.mnusalemodi_Click()
                        Form3.Text5.Text = lname
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("PUR"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Purchase Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        PmsUserRightsNet4.Sk_ModOperator.Sk_GetMenuRight(MDIForm1.mnupurent, Form2, 0, 0)
                        MDIForm1.mnupurent_Click(Nothing, New System.EventArgs())
                        ' Unlike the sale and receipt cases, the purchase number is followed by a
                        ' simulated Up-key on Text26. This relies on that handler to load the
                        ' entered purchase.
                        Form2.Text26.Text = lname
                        Form2.Text26_KeyUp(Nothing, New KeyEventArgs(Keys.Up))
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("CDT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Credit Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnuacccreedit_Click()
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("DBT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Debit Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnusettretmodi_Click()
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("TOUT"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "T.Sale Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnusetttraoutent_Click(Nothing, New System.EventArgs())
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("TIN"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "T.Purchase Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnusetstockinmodi_Click()
                    ElseIf LTrim((UCase(sname))) = LTrim(RTrim(UCase("SCHA"))) Then
                        DispStack = DispStack + 1
                        DispRecord(DispStack, 0) = "Approval/Slip Edit"
                        DispRecord(DispStack, 1) = x
                        DispRecord(DispStack, 2) = CStr(cdt1)
                        DispRecord(DispStack, 3) = CStr(cdt2)
                        DispRecord(DispStack, 4) = tstring
                        MDIForm1.mnusalepackingent_Click(Nothing, New System.EventArgs())
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only when called explicitly. The column index
    ''' intDragColumn must already be set by whatever started the drag.
    ''' </summary>
    Private Sub MSHFlexGrid1_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef X As Single, ByRef Y As Single)

        On Error Resume Next
        ' Moves the dragged column to the position of the column under the mouse. Errors such as
        ' an invalid index are ignored.
        MSHFlexGrid1.set_ColPosition(intDragColumn, _
         MSHFlexGrid1.MouseCol)

    End Sub
End Class
