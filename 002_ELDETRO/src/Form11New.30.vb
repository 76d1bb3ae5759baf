' Menu handlers that run stock and shortlist reports through an external report object and copy
' the results into the shared DispRecord array. Each report handler picks a target form: a new
' Form11New instance when NewWinFlag is positive, otherwise the current form, which is first
' cleared and has both combos hidden. The report call returns a keyed collection. Key "2" holds a
' two-dimensional array copied cell by cell into DispRecord, and key "1" gives the row used as the
' new DispStack. That row's first cell names the column holding the report's start date, and the
' next column holds the end date. JK_SettingDisplayBoard is then called on the target form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Math
Imports ADODB
Partial Class Form11New
	Inherits System.Windows.Forms.Form
	Implements IAnalyticsReportHost
    Sub mnurptshortbyminmax_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptshortbyminmax.Click
        ' Any failing statement is passed over and execution continues with the next one. If the
        ' collection lacks a key, or the split yields no second part, cdt1 and cdt2 can keep their
        ' earlier values.
        On Error Resume Next
        Dim t As Object, SearchArray As Object, j As Object
        ' The report receives local copies of the shared dates, so cdt1 and cdt2 change only after
        ' the dates are read back from the returned grid.
        Dim cdt1_Renamed As Date = cdt1, cdt2_Renamed As Date = cdt2
        Dim OBJEssnet As New PmsEssReportNet.ReportEssNet
        Dim nForm As New Form11New
        Dim nForm1 As New Form11New
        Dim datearray() As String
        Dim recno As Integer
        ' A positive NewWinFlag sends the report to a fresh form instance and leaves the current
        ' form and its combos untouched.
        If NewWinFlag > 0 Then
            nForm = nForm1
            retval2 = OBJEssnet.ShortListProdAllMinMax_Main_Fast(nForm, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            ' The bounds come from each dimension of the returned array. DispRecord must be at
            ' least that large, or the out-of-range assignments fail and are passed over.
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            nForm1.MSHFlexGrid1.Focus()
        Else
            ' The current form is cleared and both selection combos are hidden before the report
            ' fills it again.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJEssnet.ShortListProdAllMinMax_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" serves both as the stack depth and as the DispRecord row that describes the
        ' current report.
        DispStack = retval2("1")
        recno = retval2("1")
        ' Column 0 of that row is a "|PMS|"-joined string whose second part is a column index.
        datearray = Split(DispRecord(recno, 0), "|PMS|")
        ' For example, if DispRecord(recno, 0) is "x|PMS|5", datearray(1) is "5", so the start
        ' date comes from column 5. Under Option Strict Off, "5" + 1 becomes 6, so the end date
        ' comes from column 6.
        cdt1_Renamed = DispRecord(recno, datearray(1))
        cdt2_Renamed = DispRecord(recno, datearray(1) + 1)
        cdt1 = cdt1_Renamed
        cdt2 = cdt2_Renamed
        ' IIf evaluates both arguments but passes only the form chosen by NewWinFlag, so the
        ' display board is set on the form that received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, nForm, Me), 0)
    End Sub
    Private Sub mnurptshortcompany_Click()
        On Error Resume Next
        ' Menu_Renamed is set to -3012 before the combo is filled, so whatever code reads
        ' Menu_Renamed afterwards sees this mode.
        Menu_Renamed = -3012
        Combo1.Visible = True
        ' The recordset is rewound only when it has rows. With no rows, EOF stays true, the loop
        ' is skipped and the combo is left empty.
        If Mytable3.RecordCount > 0 Then Mytable3.MoveFirst()
        Combo1.Items.Clear()
        Do While (Mytable3.EOF = False)
            ' Only rows with accounttype 2 are listed. Every other row is passed over.
            If Mytable3.Fields("accounttype").Value = 2 Then 'Customer Account Write in Combo Only
                ' Each entry is the name, four spaces, then the code normalised through Str, trims
                ' and Val. For example, pcode 42 becomes " 42" through Str, "42" after trimming,
                ' and 42 through Val, giving "Name    42".
                Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
            End If
            Mytable3.MoveNext()
        Loop
        ' Focus moves to the filled combo so the user can pick an entry straight away.
        Combo1.Focus()
    End Sub
    Sub mnurptstockallbankreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallbankreport.Click
        On Error Resume Next
        ' ListCondition and ListCondition1 are passed to the report exactly as declared here, and
        ' WArea is passed as an extra final argument.
        Dim t, j As Object, SearchArray As Object, ListCondition As Object, ListCondition1 As Object
        Dim cdt1_Renamed As Date = cdt1, cdt2_Renamed As Date = cdt2
        Dim OBJEssnet As New PmsEssReportNet.ReportEssNet
        Dim nForm As New Form11New
        Dim nForm1 As New Form11New
        Dim datearray() As String
        Dim recno As Integer
        If NewWinFlag > 0 Then
            nForm = nForm1
            ' This report uses the group, company and date-wise statement call. Its results are
            ' copied and its dates read back in the same way as in the other handlers.
            retval2 = OBJEssnet.SalesStockStatementGroupCompanyDateWise(nForm, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, ListCondition, ListCondition1, 0, WArea)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            nForm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJEssnet.SalesStockStatementGroupCompanyDateWise(Me, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, ListCondition, ListCondition1, 0, WArea)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        recno = retval2("1")
        datearray = Split(DispRecord(recno, 0), "|PMS|")
        ' The start and end dates are read from the column named in the row's first cell and the
        ' column after it.
        cdt1_Renamed = DispRecord(recno, datearray(1))
        cdt2_Renamed = DispRecord(recno, datearray(1) + 1)
        cdt1 = cdt1_Renamed
        cdt2 = cdt2_Renamed
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, nForm, Me), 0)
    End Sub
    Sub mnurptstockallbatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallbatch.Click
        On Error Resume Next
        Dim t As Object, SearchArray As Object, j As Object
        Dim cdt1_Renamed As Date = cdt1, cdt2_Renamed As Date = cdt2
        Dim OBJEssnet As New PmsEssReportNet.ReportEssNet
        Dim nForm As New Form11New
        Dim nForm1 As New Form11New
        Dim datearray() As String
        Dim recno As Integer
        If NewWinFlag > 0 Then
            nForm = nForm1
            ' The batch status call takes the same local date copies as the other handlers.
            retval2 = OBJEssnet.StockStatusBatAll(nForm, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            nForm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJEssnet.StockStatusBatAll(Me, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        recno = retval2("1")
        ' Unlike the other handlers, no dates are read back after the split, so cdt1 and cdt2 keep
        ' their values from before the report.
        datearray = Split(DispRecord(recno, 0), "|PMS|")
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, nForm, Me), 0)
    End Sub
    Sub mnurptstockallbatchwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallbatchwise.Click
        On Error Resume Next
        Dim t As Object, SearchArray As Object, j As Object
        Dim cdt1_Renamed As Date = cdt1, cdt2_Renamed As Date = cdt2
        Dim OBJEssnet As New PmsEssReportNet.ReportEssNet
        Dim nForm As New Form11New
        Dim nForm1 As New Form11New
        Dim datearray() As String
        Dim recno As Integer
        If NewWinFlag > 0 Then
            nForm = nForm1
            ' The evaluation call follows the same collection contract: key "2" holds the grid
            ' array and key "1" holds the stack row.
            retval2 = OBJEssnet.StockStatusEvaluation(nForm, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            nForm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJEssnet.StockStatusEvaluation(Me, ADOStrcnn, UseReportDateUniv, cdt1_Renamed, cdt2_Renamed, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            Me.MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        recno = retval2("1")
        datearray = Split(DispRecord(recno, 0), "|PMS|")
        cdt1_Renamed = DispRecord(recno, datearray(1))
        cdt2_Renamed = DispRecord(recno, datearray(1) + 1)
        cdt1 = cdt1_Renamed
        cdt2 = cdt2_Renamed
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, nForm, Me), 0)
    End Sub
    Sub mnurptstockallonlybatch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptstockallonlybatch.Click
        On Error Resume Next
        Dim t As Object, SearchArray As Object, j As Object
        Dim cdt1_Renamed As Date = cdt1, cdt2_Renamed As Date = cdt2
        ' This handler uses a different report library from the others in this class.
        Dim OBJEssnet As New PmsEssReport2Net.ReportEssReport2Net
        Dim nForm As New Form11New
        Dim nForm1 As New Form11New
        Dim datearray() As String
        Dim recno As Integer
        If NewWinFlag > 0 Then
            nForm = nForm1
            ' The shared cdt1 and cdt2 are passed directly instead of the local copies, so the
            ' report sees the current shared dates before they are overwritten below.
            retval2 = OBJEssnet.StockStatusBatAllOnlyBatch_Main(nForm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            nForm1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = OBJEssnet.StockStatusBatAllOnlyBatch_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            SearchArray = retval2("2")
            For t = LBound(SearchArray, 1) To UBound(SearchArray, 1)
                For j = LBound(SearchArray, 2) To UBound(SearchArray, 2)
                    DispRecord(t, j) = SearchArray(t, j)
                Next j
            Next t
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        recno = retval2("1")
        datearray = Split(DispRecord(recno, 0), "|PMS|")
        ' The dates read here replace the shared cdt1 and cdt2 for later reports.
        cdt1_Renamed = DispRecord(recno, datearray(1))
        cdt2_Renamed = DispRecord(recno, datearray(1) + 1)
        cdt1 = cdt1_Renamed
        cdt2 = cdt2_Renamed
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, nForm, Me), 0)
    End Sub
End Class
