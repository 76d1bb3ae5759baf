' Menu handlers on Form11 that build sales registers. Four handlers share one flow. They save the
' shared dates pms.cdt1 and pms.cdt2, then call a PmsEssac4 register routine, either on a new
' Form11 when NewWinFlag > 0 or on this form after clearing it. They copy the routine's result "2"
' into pms.DispRecord, use result "1" as the current DispStack row, and read the report date range
' back out of that row. The sales handler first chooses between an old and a new register style.
' On Error Resume Next means that any failing step is skipped and the handler keeps going.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Class Form11
	Inherits System.Windows.Forms.Form
#Region "Windows/Controls Feature Code"
#End Region 
	''' <summary>
	''' Builds the sales credit register with SalesCreditRegister_MAIN and follows the shared flow
	''' described above.
	''' </summary>
	Public Sub mnuaccountbookssalecreditregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssalecreditregister.Click
        On Error Resume Next
        Dim temp2 As Object
        Dim tempindex As Object
        Dim tempindex2 As Object
        Dim tempsrno As Integer
        Dim tempsrno2 As Object
        Dim cdt1temp As Date
        Dim cdt2temp As Date
        ' Saving the dates matters because of On Error Resume Next: if reading the dates back from
        ' DispRecord fails, these saved values are what get written back to pms.cdt1 and pms.cdt2.
        cdt1temp = pms.cdt1
        cdt2temp = pms.cdt2
        Dim tem1 As New PmsEssacNet.PmsEssac4
        ' Both forms are created on every path. On the new-window path frm11temp is pointed at
        ' frm11loc, so the routine fills the same instance that later gets focus.
        Dim frm11temp As New Form11
        Dim frm11loc As New Form11
        If NewWinFlag > 0 Then
            frm11temp = frm11loc
            ' The returned object is read by key. "2" holds a two-dimensional grid of display
            ' data, and "1" holds the row number of the entry just produced.
            pms.retval2 = tem1.SalesCreditRegister_MAIN(frm11temp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            temp2 = pms.retval2.Item("2")
            ' The copy uses the bounds of each dimension of the returned array, so only those
            ' cells of pms.DispRecord are overwritten. For bounds 0..5 by 0..3, 24 cells are
            ' replaced and any cells beyond them keep their earlier contents.
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            frm11loc.MSHFlexGrid1.Focus()
        Else
            ' The form is cleared and both combo boxes are hidden before the routine draws into
            ' Me, so nothing from an earlier report is left on screen.
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = tem1.SalesCreditRegister_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The same value goes into DispStack and tempsrno, so the date lookup below reads the row
        ' the routine has just reported.
        pms.DispStack = pms.retval2.Item("1")

        tempsrno = pms.retval2.Item("1")
        ' Column 0 of the row holds fields separated by "|PMS|", and field 1 is a column number.
        ' If it is "7", the start date comes from column 7 and the end date from column 8.
        Dim tempdata As String() = VB.Split(pms.DispRecord(tempsrno, 0), "|PMS|")
        cdt1temp = pms.DispRecord(tempsrno, tempdata(1))
        ' With Option Strict Off, the string "7" plus 1 is converted and added as a number, giving
        ' column 8, not the text "71".
        cdt2temp = pms.DispRecord(tempsrno, tempdata(1) + 1)
        pms.cdt1 = cdt1temp
        pms.cdt2 = cdt2temp
        ' The display board is refreshed for this form even when the register went to a new
        ' window.
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Builds the party-wise sales register with SalesRegisterParty_main, using the same new-window
    ''' or in-place flow and the same date read-back as the credit register.
    ''' </summary>
    Public Sub mnuaccountbookssaleparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssaleparty.Click
        On Error Resume Next
        Dim temp2 As Object
        Dim tempindex As Object
        Dim tempindex2 As Object
        Dim tempsrno As Integer
        Dim tempsrno2 As Object
        Dim cdt1temp As Date
        Dim cdt2temp As Date
        cdt1temp = pms.cdt1
        cdt2temp = pms.cdt2
        Dim tem1 As New PmsEssacNet.PmsEssac4
        Dim frm11temp As New Form11
        Dim frm11loc As New Form11
        If NewWinFlag > 0 Then
            frm11temp = frm11loc
            pms.retval2 = tem1.SalesRegisterParty_main(frm11temp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            frm11loc.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = tem1.SalesRegisterParty_main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")

        tempsrno = pms.retval2.Item("1")
        Dim tempdata As String() = VB.Split(pms.DispRecord(tempsrno, 0), "|PMS|")
        cdt1temp = pms.DispRecord(tempsrno, tempdata(1))
        cdt2temp = pms.DispRecord(tempsrno, tempdata(1) + 1)
        pms.cdt1 = cdt1temp
        pms.cdt2 = cdt2temp
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    Public Sub mnuaccountbookssales_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssales.Click
        ''=================== Start (As on 27-09-2017) ===========================
        On Error Resume Next
        ' Three separate flags record the result of each table check, and the prompt step below is
        ' skipped only when all three are set.
        Dim tFlagTblNotFound As Boolean = False
        Dim tFlagTblNotFoundCnt As Integer = 0
        Dim tFlagTblNotFoundCnt2 As Integer = 0
        Dim tFlagTblNotFoundCnt3 As Integer = 0
        Dim VB6PopUpOptChoosedNo As Integer = 0

        Dim tTableName As String = ""

        tTableName = "Sale_TaxAc"
        ' The counter is set when MR_PMSCheckTable returns False for a table, not when it returns
        ' True.
        tFlagTblNotFound = MR_PMSCheckTable(tTableName, pms.ADOStrcnn, True)
        If tFlagTblNotFound = False Then
            tFlagTblNotFoundCnt = 1
        End If

        tTableName = "Tout_TaxAc"
        tFlagTblNotFound = MR_PMSCheckTable(tTableName, pms.ADOStrcnn, True)
        If tFlagTblNotFound = False Then
            tFlagTblNotFoundCnt2 = 1
        End If

        tTableName = "Credit_TaxAc"
        tFlagTblNotFound = MR_PMSCheckTable(tTableName, pms.ADOStrcnn, True)
        If tFlagTblNotFound = False Then
            tFlagTblNotFoundCnt3 = 1
        End If

        ' If all three checks returned False, option 1 (the old style) is chosen and no prompt is
        ' shown.
        If tFlagTblNotFoundCnt = 1 And tFlagTblNotFoundCnt2 = 1 And tFlagTblNotFoundCnt3 = 1 Then
            VB6PopUpOptChoosedNo = 1
        End If

        '**Pop Up Style
        If (VB6PopUpOptChoosedNo <> 1) And AllowNew_TaxAc = True Then
            Dim tPopUpFormCallFrmName As Object = AS_enmPopUpOption.OptionNew
            ' The value the prompt returns drives the branch below: 2 selects SalesRegisterR_Main,
            ' and any other value selects SalesRegisterR_Main_Org.
            VB6PopUpOptChoosedNo = AS_LoadPopUp_081011(tPopUpFormCallFrmName, "PMS REPORT", "Sale Register Style", "&Old Sale R", "&New Sale R", True, True, 1, True, 0)
        Else
            VB6PopUpOptChoosedNo = 1
        End If
        ''=================== END ( As on 27-09-2017) ============================


        Dim temp2 As Object
        Dim tempindex As Object
        Dim tempindex2 As Object
        Dim tempsrno As Integer
        Dim tempsrno2 As Object
        Dim cdt1temp As Date
        Dim cdt2temp As Date
        cdt1temp = pms.cdt1
        cdt2temp = pms.cdt2
        Dim tem1 As New PmsEssacNet.PmsEssac4
        Dim frm11temp As New Form11
        Dim frm11loc As New Form11
        If NewWinFlag > 0 Then
            frm11temp = frm11loc
            ' The same style choice is applied on the new-window path and on the in-place path.
            If VB6PopUpOptChoosedNo = 2 Then
                pms.retval2 = tem1.SalesRegisterR_Main(frm11temp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Else
                pms.retval2 = tem1.SalesRegisterR_Main_Org(frm11temp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            End If
            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            frm11loc.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            If VB6PopUpOptChoosedNo = 2 Then
                pms.retval2 = tem1.SalesRegisterR_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            Else
                pms.retval2 = tem1.SalesRegisterR_Main_Org(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            End If
            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' After the style-specific call, the row selection and date read-back are the same as in
        ' the other register handlers.
        pms.DispStack = pms.retval2.Item("1")

        tempsrno = pms.retval2.Item("1")
        Dim tempdata As String() = VB.Split(pms.DispRecord(tempsrno, 0), "|PMS|")
        cdt1temp = pms.DispRecord(tempsrno, tempdata(1))
        cdt2temp = pms.DispRecord(tempsrno, tempdata(1) + 1)
        pms.cdt1 = cdt1temp
        pms.cdt2 = cdt2temp
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Builds the sales account register in place only, through SalesRegisterAccount. Nothing is
    ''' copied into DispRecord, and the saved dates are written back unchanged, so the date range
    ''' stays as it was before the call.
    ''' </summary>
    Public Sub mnuaccountbookssalesaccount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssalesaccount.Click
        On Error Resume Next
        Dim cdt1temp As Date
        Dim cdt2temp As Date
        cdt1temp = pms.cdt1
        cdt2temp = pms.cdt2
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False
        Call SalesRegisterAccount(Me)
        pms.cdt1 = cdt1temp
        pms.cdt2 = cdt2temp
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Builds the date-wise sales register with SalesRegisterDateWise_Main and follows the same
    ''' flow and date read-back as the credit register.
    ''' </summary>
    Public Sub mnuaccountbookssalesdatewise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssalesdatewise.Click
        On Error Resume Next
        Dim temp2 As Object
        Dim tempindex As Object
        Dim tempindex2 As Object
        Dim tempsrno As Integer
        Dim tempsrno2 As Object
        Dim cdt1temp As Date
        Dim cdt2temp As Date
        cdt1temp = pms.cdt1
        cdt2temp = pms.cdt2
        Dim tem1 As New PmsEssacNet.PmsEssac4
        Dim frm11temp As New Form11
        Dim frm11loc As New Form11
        If NewWinFlag > 0 Then
            frm11temp = frm11loc
            pms.retval2 = tem1.SalesRegisterDateWise_Main(frm11temp, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            frm11loc.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = tem1.SalesRegisterDateWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            temp2 = pms.retval2.Item("2")
            For tempindex = LBound(temp2, 1) To UBound(temp2, 1)
                For tempindex2 = LBound(temp2, 2) To UBound(temp2, 2)
                    pms.DispRecord(tempindex, tempindex2) = temp2(tempindex, tempindex2)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2.Item("1")

        tempsrno = pms.retval2.Item("1")
        Dim tempdata As String() = VB.Split(pms.DispRecord(tempsrno, 0), "|PMS|")
        ' If field 1 of column 0 is missing or is not a number, this lookup fails and is skipped.
        ' cdt1temp then keeps the value saved on entry.
        cdt1temp = pms.DispRecord(tempsrno, tempdata(1))
        cdt2temp = pms.DispRecord(tempsrno, tempdata(1) + 1)
        pms.cdt1 = cdt1temp
        pms.cdt2 = cdt2temp
        Call JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Clears the form and hides both combo boxes without loading any register. It has no Handles
    ''' clause, so this declaration does not connect it to a menu event.
    ''' </summary>
    Private Sub mnuaccountdaybook_Click()
        On Error Resume Next
        Call Form11Clear(Nothing)
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub

End Class
