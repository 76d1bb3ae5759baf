' Runs five reports from menu items, and every handler follows the same steps with a different
' PmsSmEssNet report routine. A handler reads the shared date range pms.cdt1/pms.cdt2 and asks the
' routine to fill either a fresh Extra1 form or this one. It then copies the returned grid data
' into the shared DispRecord array cell by cell. The returned stack level goes into DispStack and
' picks the row whose first cell says where that level's dates are stored. Those dates are written
' back to pms.cdt1/pms.cdt2 before the display board is set up on this form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System
Imports System.Runtime.CompilerServices

Partial Friend Class Extra1
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Calls as_SaleReportHqtr_ProductGroupWise_191111_Main. The four handlers below differ from
    ''' this one only in the routine they call, so a change to the shared steps has to be made in
    ''' all five.
    ''' </summary>
    Sub mnurptExtra_4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_4.Click
        ' A failing statement is skipped and the next one runs. A missing key, a short split
        ' result or an out-of-range index leaves the target variable holding its earlier value
        ' instead of stopping the handler.
        On Error Resume Next

        Dim RetArr As Object
        Dim Rn, Cn As Object
        Dim CDtTmp1 As Date
        Dim CDtTmp2 As Date
        ' These local copies of the shared range are passed to the routine and are later replaced
        ' by the dates stored for the current stack level.
        CDtTmp1 = pms.cdt1
        CDtTmp2 = pms.cdt2
        Dim MyLib As New PmsSmEssNet.PmsSmEssNet
        ' Each name declared here gets its own new Extra1, so two forms are built on every click,
        ' even when the current form is the one used.
        Dim MyFrm, TmpFrm As New Extra1

        ' A positive NewWinFlag sends the report to a new form; otherwise this form is reused.
        If NewWinFlag > 0 Then
            ' MyFrm is made to refer to TmpFrm, so the routine fills the same form whose grid gets
            ' focus afterwards.
            MyFrm = TmpFrm
            retval2 = MyLib.as_SaleReportHqtr_ProductGroupWise_191111_Main(MyFrm, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            ' The copy keeps RetArr's own indices, so DispRecord must cover every row and column
            ' of RetArr. Object loop counters let the bounds come from an untyped array.
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            TmpFrm.MSHFlexGrid1.Focus()
        Else
            ' When this form is reused, it is cleared and both combos are hidden before the
            ' routine writes into it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MyLib.as_SaleReportHqtr_ProductGroupWise_191111_Main(Me, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Item "1" is the stack level of the report just produced. It becomes the shared DispStack
        ' and the row that holds the locator string.
        DispStack = retval2.Item("1")
        Dim Rno As Integer = retval2.Item("1")
        ' Column 0 of that row holds fields separated by "|PMS|". Field 1 is the column of the
        ' start date and field 2 is the row holding the dates.
        Dim splitline() As String = Split(DispRecord(Rno, 0), "|PMS|")
        ' Val returns 0 for a non-numeric field, which would point the date reads at row 0.
        Rno = Val(splitline(2))
        CDtTmp1 = DispRecord(Rno, splitline(1))
        ' Under Option Strict Off, the text field plus 1 is evaluated as a number, so the end date
        ' sits in the next column. For example, a locator "a|PMS|5|PMS|12" gives Rno 12, a start
        ' date from DispRecord(12, 5) and an end date from DispRecord(12, 6).
        CDtTmp2 = DispRecord(Rno, splitline(1) + 1)
        ' Writing the dates back makes the next report start from the range of the level now on
        ' screen.
        pms.cdt1 = CDtTmp1
        pms.cdt2 = CDtTmp2
        ' The display board is set up on this form in both branches, including when the report
        ' went to a new form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as mnurptExtra_4_Click, calling
    ''' AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main instead.
    ''' </summary>
    Sub mnurptExtra_5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_5.Click
        On Error Resume Next

        Dim RetArr As Object
        Dim Rn, Cn As Object
        Dim CDtTmp1 As Date
        Dim CDtTmp2 As Date
        CDtTmp1 = pms.cdt1
        CDtTmp2 = pms.cdt2
        Dim MyLib As New PmsSmEssNet.PmsSmEssNet
        Dim MyFrm, TmpFrm As New Extra1

        If NewWinFlag > 0 Then
            MyFrm = TmpFrm
            retval2 = MyLib.AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main(MyFrm, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            TmpFrm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MyLib.AS_SaleSummary_SalesMan_Hqtr_Party_MRPWise_241111_Main(Me, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        ' Rno holds the stack level only long enough to find the locator row; the row number from
        ' the locator then replaces it.
        Dim Rno As Integer = retval2.Item("1")
        Dim splitline() As String = Split(DispRecord(Rno, 0), "|PMS|")
        Rno = Val(splitline(2))
        CDtTmp1 = DispRecord(Rno, splitline(1))
        CDtTmp2 = DispRecord(Rno, splitline(1) + 1)
        pms.cdt1 = CDtTmp1
        pms.cdt2 = CDtTmp2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as mnurptExtra_4_Click, calling AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main
    ''' instead.
    ''' </summary>
    Sub mnurptExtra_6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_6.Click
        On Error Resume Next

        Dim RetArr As Object
        Dim Rn, Cn As Object
        Dim CDtTmp1 As Date
        Dim CDtTmp2 As Date
        CDtTmp1 = pms.cdt1
        CDtTmp2 = pms.cdt2
        Dim MyLib As New PmsSmEssNet.PmsSmEssNet
        Dim MyFrm, TmpFrm As New Extra1

        ' As in each handler, only the branch taken decides which form the routine fills and whose
        ' grid gets focus. The data copy and date handling after End If are shared.
        If NewWinFlag > 0 Then
            MyFrm = TmpFrm
            retval2 = MyLib.AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main(MyFrm, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            TmpFrm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MyLib.AS_sm_hqtr_party_WiseProfitAnalysis_271111_Main(Me, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim Rno As Integer = retval2.Item("1")
        Dim splitline() As String = Split(DispRecord(Rno, 0), "|PMS|")
        Rno = Val(splitline(2))
        CDtTmp1 = DispRecord(Rno, splitline(1))
        CDtTmp2 = DispRecord(Rno, splitline(1) + 1)
        pms.cdt1 = CDtTmp1
        pms.cdt2 = CDtTmp2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as mnurptExtra_4_Click, calling as_SalesmanWiseHqtrSummary_061211_Main instead.
    ''' </summary>
    Sub mnurptExtra_7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_7.Click
        On Error Resume Next

        Dim RetArr As Object
        Dim Rn, Cn As Object
        Dim CDtTmp1 As Date
        Dim CDtTmp2 As Date
        CDtTmp1 = pms.cdt1
        CDtTmp2 = pms.cdt2
        Dim MyLib As New PmsSmEssNet.PmsSmEssNet
        Dim MyFrm, TmpFrm As New Extra1

        If NewWinFlag > 0 Then
            MyFrm = TmpFrm
            retval2 = MyLib.as_SalesmanWiseHqtrSummary_061211_Main(MyFrm, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            TmpFrm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MyLib.as_SalesmanWiseHqtrSummary_061211_Main(Me, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2.Item("1")
        Dim Rno As Integer = retval2.Item("1")
        Dim splitline() As String = Split(DispRecord(Rno, 0), "|PMS|")
        Rno = Val(splitline(2))
        CDtTmp1 = DispRecord(Rno, splitline(1))
        CDtTmp2 = DispRecord(Rno, splitline(1) + 1)
        ' If any read above failed, CDtTmp1 and CDtTmp2 still hold their earlier values, and those
        ' values are stored back into the shared range.
        pms.cdt1 = CDtTmp1
        pms.cdt2 = CDtTmp2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Same steps as mnurptExtra_4_Click, calling AS_CompanyPartyWiseSaleSummary_241111_Main
    ''' instead.
    ''' </summary>
    Sub mnurptExtra_8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptExtra_8.Click
        On Error Resume Next

        Dim RetArr As Object
        Dim Rn, Cn As Object
        Dim CDtTmp1 As Date
        Dim CDtTmp2 As Date
        CDtTmp1 = pms.cdt1
        CDtTmp2 = pms.cdt2
        Dim MyLib As New PmsSmEssNet.PmsSmEssNet
        Dim MyFrm, TmpFrm As New Extra1

        If NewWinFlag > 0 Then
            MyFrm = TmpFrm
            retval2 = MyLib.AS_CompanyPartyWiseSaleSummary_241111_Main(MyFrm, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            TmpFrm.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = MyLib.AS_CompanyPartyWiseSaleSummary_241111_Main(Me, ADOStrcnn, UseReportDateUniv, CDtTmp1, CDtTmp2, DispStack, DispRecord, LoginOperator, "", "", 0)
            RetArr = retval2.Item("2")
            For Rn = LBound(RetArr) To UBound(RetArr)
                For Cn = LBound(RetArr, 2) To UBound(RetArr, 2)
                    DispRecord(Rn, Cn) = RetArr(Rn, Cn)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' DispStack is replaced by the level returned from this call, so later handlers pass the
        ' new level to their routines.
        DispStack = retval2.Item("1")
        Dim Rno As Integer = retval2.Item("1")
        Dim splitline() As String = Split(DispRecord(Rno, 0), "|PMS|")
        Rno = Val(splitline(2))
        CDtTmp1 = DispRecord(Rno, splitline(1))
        CDtTmp2 = DispRecord(Rno, splitline(1) + 1)
        pms.cdt1 = CDtTmp1
        pms.cdt2 = CDtTmp2
        Sk_ModSplitgrid.JK_SettingDisplayBoard(Me, 0)
    End Sub
End Class
