Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost


    ''' <summary>
    ''' Party-wise purchase register. Resume Next means a failing step is skipped rather than
    ''' aborting the handler, so the later steps still run on whatever state was reached.
    ''' </summary>
    Public Sub mnuaccountbookspurchaseparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookspurchaseparty.Click
        On Error Resume Next
        Dim LocalCdt1, LocalCdt2 As Date
        Dim Newdistip, newtxt As Object
        Dim rw, CL As Object
        ' Seeding the locals from the current range means that, if the later split or lookup fails
        ' and its assignment is skipped, cdt1 and cdt2 are written back unchanged.
        LocalCdt1 = cdt1
        LocalCdt2 = cdt2
        Dim PmsObj As New PmsEssacNet.PmsEssac4  '' creating object on dll
        ' f10 is set to f10F1 before use, so both names refer to the same new window and the final
        ' display call works on the form that received the report.
        Dim f10, f10F1 As New Form11New

        If NewWinFlag > 0 Then
            f10 = f10F1
            ' The DLL fills the given form and takes the shared stack counter and record table.
            ' Its result is read by key: "2" holds a two-dimensional record array and "1" holds
            ' the index of the entry for this report.
            retval2 = PmsObj.PurchaseRegisterParty(f10, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll
            Newdistip = retval2.Item("2")
            ' Copies the returned array cell by cell over the matching bounds of DispRecord, so
            ' cells outside the returned bounds keep their old contents.
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw
            f10F1.MSHFlexGrid1.Focus()
        Else
            ' Clearing the current form and hiding both combos comes before the call, so the
            ' report is drawn on an empty grid.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsObj.PurchaseRegisterParty(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw
            MSHFlexGrid1.Focus()
        End If
        ' The same key-"1" value becomes both the new stack position and the row index read below.
        DispStack = retval2.Item("1")
        Dim DispRecordIndex As Integer
        DispRecordIndex = retval2.Item("1")
        Dim mindt() As String
        ' Column 0 of the report's row holds text split on "|PMS|". Its second piece is a column
        ' number where the date range starts. For example, if mindt(1) is "5", the start date is
        ' read from column 5 and the end date from column 6.
        mindt = Split(DispRecord(DispRecordIndex, 0), "|PMS|", ,)
        LocalCdt1 = DispRecord(DispRecordIndex, (mindt(1)))
        LocalCdt2 = DispRecord(DispRecordIndex, mindt(1) + 1)
        cdt1 = LocalCdt1
        cdt2 = LocalCdt2
        ' Passes f10 when a separate window was used and Me otherwise, matching the form the
        ' report was drawn on.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f10, Me), 0)

    End Sub
    ''PURCHASE REGISTER R     &Purchase R    
    Public Sub mnuaccountbookspurchaseR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookspurchaseR.Click
        On Error Resume Next
        Dim Newdistip, newtxt As Object
        Dim rw, CL As Object
        Dim flag1 As Boolean
        flag1 = False
        Dim OslmsChoice As Integer = 0
        Dim OnlytaxacPTflag As Integer = 0
        Dim OnlytaxacTINflag As Integer = 0
        Dim OnlytaxacDBflag As Integer = 0
        Dim LocalCdt1, LocalCdt2 As Date
        ' Each check clears its flag when the table check returns False. All three must come back
        ' False for the old layout to be forced without asking.
        flag1 = MR_PMSCheckTable("Pur_TaxAc", ADOStrcnn, True)
        If flag1 = False Then
            OnlytaxacPTflag = 1
        End If
        flag1 = MR_PMSCheckTable("Tin_TaxAc", ADOStrcnn, True)
        If flag1 = False Then
            OnlytaxacTINflag = 1
        End If

        flag1 = MR_PMSCheckTable("Debit_TaxAc", ADOStrcnn, True)
        If flag1 = False Then
            OnlytaxacDBflag = 1
        End If

        If OnlytaxacPTflag = 1 And OnlytaxacTINflag = 1 And OnlytaxacDBflag = 1 Then
            OslmsChoice = 1
        End If
        ' The user is asked only when at least one tax table check passed and AllowNew_TaxAc is
        ' set. Otherwise the old layout (1) is used.
        If OslmsChoice <> 1 And AllowNew_TaxAc = True Then
            OslmsChoice = PmsUtl.AS_LoadPopUp_081011(PmsUtl.AS_enmPopUpOption.OptionNew, "PMS REPORT", "Purchase Register Style", "&Old Purchase R", "&New Purchase R", True, True, 1, True, 0)
        Else
            OslmsChoice = 1
        End If
        LocalCdt1 = cdt1
        LocalCdt2 = cdt2
        Dim PmsObj As New PmsEssacNet.PmsEssac4 '' creating object on dll
        Dim f9, f9F1 As New Form11New

        If NewWinFlag > 0 Then

            f9 = f9F1
            ' Only a choice of 2 runs the new-layout report. Any other value returned by the popup
            ' falls through to the _Org report.
            If OslmsChoice = 2 Then
                retval2 = PmsObj.PurchaseRegisterR_MAIN(f9, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll  PURCHASE REGISTER    &Purchase R   Click
            Else
                retval2 = PmsObj.PurchaseRegisterR_MAIN_Org(f9, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll  PURCHASE REGISTER    &Purchase R   Click
            End If
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw
            f9F1.MSHFlexGrid1.Focus()
        Else
            ' Shared-window path: clears this form and hides the combos before the chosen report
            ' refills it.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            'PMS REPORT MAIN CHANGE
            If OslmsChoice = 2 Then
                retval2 = PmsObj.PurchaseRegisterR_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll  PURCHASE REGISTER    &Purchase R   Click
            Else
                retval2 = PmsObj.PurchaseRegisterR_MAIN_Org(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll  PURCHASE REGISTER    &Purchase R   Click
            End If
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2.Item("1")
        Dim DispRecordIndex As Integer
        DispRecordIndex = retval2.Item("1")
        Dim mindt() As String
        ' The date range is recovered exactly as in the party register. A row without "|PMS|"
        ' leaves mindt(1) missing, so both date assignments are skipped and the previous range
        ' stays in effect.
        mindt = Split(DispRecord(DispRecordIndex, 0), "|PMS|", ,)
        LocalCdt1 = DispRecord(DispRecordIndex, (mindt(1)))
        LocalCdt2 = DispRecord(DispRecordIndex, mindt(1) + 1)
        cdt1 = LocalCdt1
        cdt2 = LocalCdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f9, Me), 0)

    End Sub


    ''' <summary>
    ''' No Handles clause and no parameters. When called, it only hides both combos without clearing
    ''' the grid.
    ''' </summary>
    Private Sub mnuaccountbooksroadpurchase_Click()
        On Error Resume Next
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub


    ''' <summary>
    ''' Clears the form and hides the combos, but runs no report and leaves the date range
    ''' untouched.
    ''' </summary>
    Private Sub mnuaccountbooksroadsale_Click()
        On Error Resume Next

        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub


    ''' <summary>
    ''' Sales register (credit). It follows the same window choice, record copy and date recovery as
    ''' the purchase handlers, with SalesCreditRegister_MAIN as the report call.
    ''' </summary>
    Public Sub mnuaccountbookssalecreditregister_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssalecreditregister2.Click
        On Error Resume Next
        Dim LocalCdt1, LocalCdt2 As Date
        Dim Newdistip, newtxt As Object
        Dim rw, CL As Object
        LocalCdt1 = cdt1
        LocalCdt2 = cdt2
        Dim PmsObj As New PmsEssacNet.PmsEssac4  '' creating object on dll
        Dim f7, f7F1 As New Form11New

        If NewWinFlag > 0 Then

            ' f7 and f7F1 end up as one window, which is both the report target and the form
            ' passed to JK_SettingDisplayBoard.
            f7 = f7F1
            retval2 = PmsObj.SalesCreditRegister_MAIN(f7, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll  SALES REGISTER (CREDIT)    &Sales Register(Credit) 
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw

            f7F1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsObj.SalesCreditRegister_MAIN(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll  SALES REGISTER (CREDIT)    &Sales Register(Credit) 
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw

            MSHFlexGrid1.Focus()


        End If
        DispStack = retval2.Item("1")
        Dim DispRecordIndex As Integer
        DispRecordIndex = retval2.Item("1")
        Dim mindt() As String
        ' The range written back into cdt1 and cdt2 here becomes the default range for the next
        ' report run from these menus.
        mindt = Split(DispRecord(DispRecordIndex, 0), "|PMS|", ,)
        LocalCdt1 = DispRecord(DispRecordIndex, (mindt(1)))
        LocalCdt2 = DispRecord(DispRecordIndex, mindt(1) + 1)
        cdt1 = LocalCdt1
        cdt2 = LocalCdt2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f7, Me), 0)

    End Sub
    ''' <summary>
    ''' Party-wise sales register. It uses SalesRegisterParty_main in the same sequence of target
    ''' selection, record copy, date recovery and display setup.
    ''' </summary>
    Public Sub mnuaccountbookssaleparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuaccountbookssaleparty2.Click
        On Error Resume Next
        Dim LocalCdt1, LocalCdt2 As Date
        Dim Newdistip, newtxt As Object
        Dim rw, CL As Object

        LocalCdt1 = cdt1
        LocalCdt2 = cdt2
        Dim PmsObj As New PmsEssacNet.PmsEssac4  '' creating object on dll
        Dim f12, f12F1 As New Form11New
        If NewWinFlag > 0 Then

            f12 = f12F1
            ' The new window receives the report while this form's grid is left as it was. Only
            ' the shared DispRecord and DispStack change for both windows.
            retval2 = PmsObj.SalesRegisterParty_main(f12, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw
            f12F1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = PmsObj.SalesRegisterParty_main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0) '' calling function  FROM dll
            Newdistip = retval2.Item("2")
            For rw = LBound(Newdistip) To UBound(Newdistip)
                For CL = LBound(Newdistip, 2) To UBound(Newdistip, 2)
                    DispRecord(rw, CL) = Newdistip(rw, CL)
                Next CL
            Next rw
            MSHFlexGrid1.Focus()
        End If


        DispStack = retval2.Item("1")
        Dim DispRecordIndex As Integer
        DispRecordIndex = retval2.Item("1")
        Dim mindt() As String
        ' The report's own row gives the date columns, so a report that moves its dates into other
        ' columns still updates cdt1 and cdt2 correctly.
        mindt = Split(DispRecord(DispRecordIndex, 0), "|PMS|", ,)
        LocalCdt1 = DispRecord(DispRecordIndex, (mindt(1)))
        LocalCdt2 = DispRecord(DispRecordIndex, mindt(1) + 1)
        cdt1 = LocalCdt1
        cdt2 = LocalCdt2
        ' Runs after cdt1 and cdt2 are updated, on the same form that holds the party sales
        ' report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, f12, Me), 0)
    End Sub


End Class
