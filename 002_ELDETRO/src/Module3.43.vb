' Builds a group-wise trial balance report from the company's financial year and the account
' groups a user picks on a selection form. Defaults for the report dates come from the company
' table and are stored in the shared pms.cdt1 and pms.cdt2, and a date-range dialog may replace
' them. Group names whose grid flag is 0 are collected into an array and handed, with option
' flags, to TrailBalanceAllWithGroupSub. Only the non-window path adds an entry to the display
' stack, and the updated stack and record array are returned in a dictionary.
Imports ADODB
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports VB = Microsoft.VisualBasic

Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.Linq

Partial Module Module3
    ''' <summary>
    ''' Returns a ListDictionary with key "1" for the updated DispStack and key "2" for DispRecord,
    ''' and returns Nothing when the user cancels or the selection is empty.
    ''' </summary>
    Public Function TrailBalanceAllWithGroup(ByVal myform As Object, ByVal constring As String, ByVal UseReportDateUniv As Boolean, ByVal cddt1 As Date, ByVal cddt2 As Date, ByVal DispStack As Object, ByVal DispRecord(,) As Object, ByVal LoginOperator As String, Optional ByVal WindowRpt As Boolean = False, Optional ByVal RptMenuPath As String = "", Optional ByVal RptLegend As String = "", Optional ByVal letterformat As Integer = 0) As Object
        ' With this in force, a failing step such as an empty company table does not stop the
        ' function, and execution continues with variables left unset.
        On Error Resume Next
        Dim x, myrs1, rssql, SSQL, cdt, cdt1, cdt2, y, z, w, i, j, p1, pp1, groupno, ha As Object
        Dim ListOfParty As Object
        Dim col, row As Object

        Dim TempDictionary As New Specialized.ListDictionary
        Dim cErrlog As New clsPmsErrorLog
        Dim myconn As New ADODB.Connection
        myconn.Open(constring)
        Dim myRs As New ADODB.Recordset
        Dim vId As Long = 0
        Dim yrfrom As Date
        Dim cAddFieldDesc As String = String.Empty
        x = 0
        rssql = "select * from company"
        ' Only the first company row is read, and its yearfrom becomes yrfrom, which is passed on
        ' to the sub.
        myRs.Open(rssql, myconn, 3, -1)
        yrfrom = myRs.Fields("yearfrom").Value


        Dim udate() As String = New String(10) {}
        Dim myRs1a As New ADODB.Recordset
        rssql = "SELECT yearfrom, yearto,prefix From company"
        myRs1a.Open(rssql, myconn, 2, -1)
        ' The company year sets the default report range in the shared pms fields before any
        ' dialog is shown.
        pms.cdt1 = myRs1a.Fields("yearfrom").Value
        pms.cdt1.AddDays(-1)
        pms.cdt2 = myRs1a.Fields("yearto").Value
        pms.cdt2.AddDays(1)
        myRs1a.Close()
        ' When UseReportDateUniv is False the dialog always appears; when it is True it appears
        ' only if either shared date is not a date or holds the bare midnight value, and a result
        ' of 5 aborts.
        If UseReportDateUniv = False Then
            If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                Exit Function
            End If
        Else
            If IsDate(pms.cdt1) = False Or pms.cdt1 = "12:00:00 AM" Or IsDate(pms.cdt2) = False Or pms.cdt2 = "12:00:00 AM" Then
                If Get_Dialog(0, 0, 0, 0, "report.date-range", "") = 5 Then
                    Exit Function
                End If
            End If
        End If
        ' Both bounds become month-first text, and the raw pms dates are also passed to the sub
        ' separately.
        cdt = Format(pms.cdt1, "MM/dd/yyyy")
        cdt2 = Format(pms.cdt2, "MM/dd/yyyy")
        ' In this branch the first grid lists the options and the second grid lists the groups; in
        ' the window branch the first grid lists the groups.
        If WindowRpt = False Then
            y = 0
            z = 0
            groupno = 0
            rssql = "select groupaccount.groupname,groupaccount.groupaccno from groupaccount order by groupaccount.groupname"
            col = "Group Name, Group No"
            row = "1,1"
            x = "3000,1000"
            cAddFieldDesc = "Select Group Wise Trial Balance Report"
            Call Sk_LoadCusparty("With Stock Value, On Purchase InvAmt", 1, "Select Type", "3000", "1", 1, myconn, 0, "", "Only Transaction", rssql, 0, col, x, row, 1, myconn, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, cAddFieldDesc, "")
            ' A grid with only its header row means there is nothing to report.
            If SK_FrmCusparty.MSHFlexGrid2.Rows = 1 Then Exit Function

            ' A 1 in column 1 of option row 1 sets groupno to 1, and a 1 in option row 2 sets z to
            ' 2; otherwise both stay 0.
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(1, 1) = 1 Then
                groupno = 1
            End If
            If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(2, 1) = 1 Then
                z = 2
            End If

            i = 0
            ' Slots 0 to 100 hold group names, and i ends as the count actually filled; that count
            ' is what the sub receives.
            Dim AllCustomerwithGroup(100) As String
            For row = 1 To SK_FrmCusparty.MSHFlexGrid2.Rows - 1
                ' Only rows flagged 0 in column 1 are taken, and their column 2 text is stored;
                ' for example, rows flagged 0,1,0 give i = 2.
                If SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(row, 1) = 0 Then
                    AllCustomerwithGroup(i) = SK_FrmCusparty.MSHFlexGrid2.get_TextMatrix(row, 2)
                    y = y + 1
                    i = i + 1
                End If
            Next row

            If SK_FrmCusparty.Check1.Checked = True Then
                w = 1
            Else
                w = 0
            End If
            myconn.Close()

            ' DispStack is passed ByVal, so the incremented value reaches the caller only through
            ' the returned dictionary; slot 0 holds the report tag, and slots 1 to 12 mirror the
            ' sub's arguments in text form.
            DispStack = DispStack + 1
            DispRecord(DispStack, 0) = "Trial Balance Group Wise|PMS|5"
            DispRecord(DispStack, 1) = myform
            DispRecord(DispStack, 2) = constring
            DispRecord(DispStack, 3) = CStr(cdt)
            DispRecord(DispStack, 4) = CStr(cdt2)
            DispRecord(DispStack, 5) = CStr(pms.cdt1)
            DispRecord(DispStack, 6) = CStr(pms.cdt2)
            DispRecord(DispStack, 7) = CStr(yrfrom)
            DispRecord(DispStack, 8) = CStr(w) 'showing zero bal of party
            DispRecord(DispStack, 9) = AllCustomerwithGroup
            DispRecord(DispStack, 10) = CStr(i)
            DispRecord(DispStack, 11) = CStr(z)
            DispRecord(DispStack, 12) = CStr(groupno)
            Call TrailBalanceAllWithGroupSub(myform, constring, cdt, cdt2, pms.cdt1, pms.cdt2, yrfrom, w, AllCustomerwithGroup, i, z, groupno, SK_FrmCusparty, WindowRpt, 0, "")
        Else
            Dim AllCustomerwithGroup(100) As String
            Dim AllCustomerwithGroupNo(100) As Integer
            Dim AllCustomer As String = String.Empty
            groupno = 0
            rssql = "select groupaccount.groupname,groupaccount.groupaccno from groupaccount order by groupaccount.groupname"
            col = "Group Name, Group No"
            row = "1,1"
            x = "3000,1000"
            cAddFieldDesc = "Select Group OR Drilldown Wise Rpt"
            ' Here the group query is the first argument, so the groups load into the first grid.
            Call Sk_LoadCusparty(rssql, 0, col, x, row, 1, myconn, 0, "", "Only Transaction", Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, Nothing, 0, Nothing, Nothing, Nothing, 0, Nothing, "", 0, 0, 0, 0, 0, 0, 0, False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", False, 0, "1:N", Nothing, Nothing, Nothing, Nothing, cAddFieldDesc, "")
            ' Leaving cbCheckReject unchecked ends the function without running the report.
            If SK_FrmCusparty.cbCheckReject.Checked = False Then
                Exit Function
            End If
            If SK_FrmCusparty.MSHFlexGrid1.Rows = 1 Then Exit Function

            groupno = 1
            z = 0
            i = 0
            For row = 1 To SK_FrmCusparty.MSHFlexGrid1.Rows - 1
                If SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row, 1) = 0 Then
                    AllCustomerwithGroup(i) = SK_FrmCusparty.MSHFlexGrid1.get_TextMatrix(row, 2)
                    y = y + 1
                    i = i + 1
                End If
            Next row
            If SK_FrmCusparty.Check1.Checked = True Then
                w = 1
            Else
                w = 0
            End If

            p1 = 0
            ' This branch also sends the text from TrailBalanceAllRptSelection and a p1 of 0,
            ' whereas the other branch passes 0 and an empty string.
            AllCustomer = TrailBalanceAllRptSelection()

            Call TrailBalanceAllWithGroupSub(myform, constring, cdt, cdt2, pms.cdt1, pms.cdt2, yrfrom, w, AllCustomerwithGroup, i, z, groupno, SK_FrmCusparty, WindowRpt, p1, AllCustomer)
        End If
        ' The form is passed into the sub, so it is closed only after the sub returns.
        SK_FrmCusparty.Close()
        TempDictionary.Clear()
        TempDictionary.Add("1", DispStack)
        TempDictionary.Add("2", DispRecord)
        Return TempDictionary
    End Function


 End Module
