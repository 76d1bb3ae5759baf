' Report menu handlers for Form11. Most of them run an external report class that fills the shared
' DispRecord grid, then read the period dates back and refresh the display board. The private list
' handlers load Combo1 from an open recordset so the user can pick a party or group. Each report
' handler either renders into a new Form11 when NewWinFlag is positive, or clears and reuses the
' current form. Results come back in retval2: key "2" holds a two-dimensional array, and key "1"
' is the index of the last row. Column 0 of that last row says where the date range is stored.
Imports System.Data.OleDb
Imports AxMSHierarchicalFlexGridLib
Imports Microsoft.Office.Interop

Partial Friend Class Form11
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the sale-transfer company report. Its first step copies the shared dates pms.cdt1 and
    ''' pms.cdt2 into locals and passes them to the report, so the report starts from the current
    ''' period.
    ''' </summary>
    Sub mnurptheadproductcompanywisesummary_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptheadproductcompanywisesummary.Click

        ' Any failing step is skipped rather than raised. For example, if the last row lacks
        ' "|PMS|", reading tempdate(1) fails, cdt1 and cdt2 keep the values read at the start, and
        ' pms is rewritten unchanged.
        On Error Resume Next
        Dim ReportSrno As Object

        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim clsobj As New PmsEssReportNet.ReportEssNet
        Dim ThisForm, Form11_Renamed As New Form11
        Dim totalrowint As Integer
        Dim i, j As Object

        ' With NewWinFlag positive, the report renders into a freshly created Form11 and the
        ' current form is left as it is. Otherwise this form is cleared, its combos hidden, and
        ' the report drawn into it.
        If NewWinFlag > 0 Then
            ThisForm = Form11_Renamed
            retval2 = clsobj.SK_SaleTransferHQRCOMPReport_150208_Main(ThisForm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            ' The array is copied cell by cell over its own bounds instead of replacing
            ' DispRecord, so cells of DispRecord outside those bounds keep their earlier values.
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            Form11_Renamed.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsobj.SK_SaleTransferHQRCOMPReport_150208_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        ' Key "1" serves both as DispStack and as the row index of the row that holds the date
        ' pointer.
        DispStack = retval2("1")
        totalrowint = retval2("1")
        Dim tempdate() As String
        ' The last row's column 0 is expected to hold text split by "|PMS|", whose second part is
        ' a column number. If it holds "x|PMS|5", cdt1 is read from column 5 and cdt2 from column
        ' 6.
        tempdate = Split(DispRecord(totalrowint, 0), "|PMS|")
        cdt1 = DispRecord(totalrowint, tempdate(1))
        cdt2 = DispRecord(totalrowint, tempdate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        ' The display board is refreshed for this form even when the report was drawn into a new
        ' window.
        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow as the company summary, but the party hierarchy report receives pms.cdt1 and
    ''' pms.cdt2 directly instead of the local copies.
    ''' </summary>
    Sub mnurptlisthierarchy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlisthierarchy.Click


        On Error Resume Next
        Dim ReportSrno As Object

        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim clsobj As New PmsEssReport2Net.ReportEssReport2Net
        Dim ThisForm, Form11_Renamed As New Form11
        Dim totalrowint As Integer
        Dim i, j As Object

        If NewWinFlag > 0 Then
            ThisForm = Form11_Renamed
            retval2 = clsobj.PartyHierarchy_Main(ThisForm, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            Form11_Renamed.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsobj.PartyHierarchy_Main(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        totalrowint = retval2("1")
        Dim tempdate() As String
        tempdate = Split(DispRecord(totalrowint, 0), "|PMS|")
        cdt1 = DispRecord(totalrowint, tempdate(1))
        cdt2 = DispRecord(totalrowint, tempdate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(Me, 0)

    End Sub

    ''' <summary>
    ''' Same flow as the company summary, using the opening-account report.
    ''' </summary>
    Sub mnurptlistofopeningaccount_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptlistofopeningaccount.Click

        On Error Resume Next
        Dim ReportSrno As Object

        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim clsobj As New PmsEssReportNet.ReportEssNet
        Dim ThisForm, Form11_Renamed As New Form11
        Dim totalrowint As Integer
        Dim i, j As Object

        If NewWinFlag > 0 Then
            ThisForm = Form11_Renamed
            retval2 = clsobj.SK_OpeningReport_Main(ThisForm, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            Form11_Renamed.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsobj.SK_OpeningReport_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        totalrowint = retval2("1")
        Dim tempdate() As String
        tempdate = Split(DispRecord(totalrowint, 0), "|PMS|")
        cdt1 = DispRecord(totalrowint, tempdate(1))
        cdt2 = DispRecord(totalrowint, tempdate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2

        JK_SettingDisplayBoard(Me, 0)
    End Sub


    ''' <summary>
    ''' Fills Combo1 with every row of Mytable20. Menu_Renamed records which list was opened. The
    ''' MoveFirst guard avoids moving on an empty recordset, and then the loop adds nothing.
    ''' </summary>
    Private Sub mnurptlistofopeningaccountgroup_Click()
        On Error Resume Next
        Menu_Renamed = 1176
        Combo1.Visible = True
        If Mytable20.RecordCount > 0 Then Mytable20.MoveFirst()
        Combo1.Items.Clear()
        While Not Mytable20.EOF
            ' Str pads positive numbers with a leading space, which the trims remove before Val.
            ' Group "Sales" with number 12 becomes "Sales    12": the name, four spaces, then the
            ' number.
            Combo1.Items.Add(CStr(Mytable20.Fields("groupname").Value & "    " & Val(LTrim(RTrim(Str(Mytable20.Fields("groupaccno").Value))))))
            Mytable20.MoveNext()
        End While
        Combo1.Focus()
    End Sub


    ''' <summary>
    ''' Lists every Mytable3 party as name, four spaces and code, after rewinding the recordset when
    ''' it has rows.
    ''' </summary>
    Private Sub mnurptlistofopeningaccountsingle_Click()
        On Error Resume Next
        Menu_Renamed = 1175
        Combo1.Visible = True
        If Mytable3.RecordCount > 0 Then Mytable3.MoveFirst()
        Combo1.Items.Clear()
        While Not Mytable3.EOF
            Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
            Mytable3.MoveNext()
        End While
        Combo1.Focus()
    End Sub


    ''' <summary>
    ''' Lists only the Mytable3 rows whose accounttype is 2, in the same name-and-code format.
    ''' </summary>
    Private Sub mnurptnearcomp_Click()
        On Error Resume Next
        Menu_Renamed = -9997
        Combo1.Visible = True
        If Mytable3.RecordCount > 0 Then Mytable3.MoveFirst()
        Combo1.Items.Clear()
        While Not Mytable3.EOF
            If Mytable3.Fields("accounttype").Value = 2 Then
                Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
            End If
            Mytable3.MoveNext()
        End While
        Combo1.Focus()
    End Sub

    ''' <summary>
    ''' Lists group names from Mytable7 without any code. Items here are plain names, unlike the
    ''' other lists, which append a number.
    ''' </summary>
    Private Sub mnurptneargroup_Click()
        On Error Resume Next
        Menu_Renamed = -9995
        If Mytable7.RecordCount > 0 Then Mytable7.MoveFirst()

        Combo1.Visible = True
        Combo1.Items.Clear()

        While Not Mytable7.EOF
            Combo1.Items.Add(Mytable7.Fields("groupname").Value)
            Mytable7.MoveNext()
        End While
        Combo1.Focus()
    End Sub

    ''' <summary>
    ''' Builds the same filtered list as the company handler but stores a different value in
    ''' Menu_Renamed, so the two can be told apart.
    ''' </summary>
    Private Sub mnurptnearsupplier_Click()
        On Error Resume Next
        Menu_Renamed = -9996
        Combo1.Visible = True
        If Mytable3.RecordCount > 0 Then Mytable3.MoveFirst()
        Combo1.Items.Clear()

        While Not Mytable3.EOF
            If Mytable3.Fields("accounttype").Value = 2 Then
                Combo1.Items.Add(CStr(Mytable3.Fields("pname").Value & "    " & Val(LTrim(RTrim(Str(Mytable3.Fields("pcode").Value))))))
            End If
            Mytable3.MoveNext()
        End While
        Combo1.Focus()
    End Sub


    ''' <summary>
    ''' Runs the stock expiry report directly on this form, with no new-window branch.
    ''' </summary>
    Sub mnurptnear_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptnear.Click

        On Error Resume Next

        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Form11Clear(Nothing)

        ' The dates are saved before the call and restored after it, so any change the report
        ' makes to pms.cdt1 and pms.cdt2 is undone.
        SK_StockExpiryReport(Me, 0, False)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2
        JK_SettingDisplayBoard(Me, 0)

    End Sub


    ''' <summary>
    ''' Runs the all-party outstanding report through the same render, copy and date read-back steps
    ''' as the handlers above.
    ''' </summary>
    Sub mnurptoutbillwiseallpartyDueDate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnurptoutbillwiseallpartyDueDate.Click

        On Error Resume Next

        Dim ReportSrno As Object

        Dim cdt1, cdt2 As Date
        cdt1 = pms.cdt1
        cdt2 = pms.cdt2

        Dim clsobj As New PmsEssReportNet.ReportEssNet
        Dim ThisForm, Form11_Renamed As New Form11
        Dim totalrowint As Integer
        Dim i, j As Object

        If NewWinFlag > 0 Then
            ThisForm = Form11_Renamed
            ' pms.cdt1 and pms.cdt2 are passed directly, so any change the call makes to them is
            ' overwritten by the dates read from the last row below.
            retval2 = clsobj.SK_AllPartyOutStandingReportHQRArea_Main(ThisForm, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            Form11_Renamed.MSHFlexGrid1.Focus()
        Else
            Form11Clear(Nothing)
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = clsobj.SK_AllPartyOutStandingReportHQRArea_Main(Me, ADOStrcnn, UseReportDateUniv, pms.cdt1, pms.cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
            ReportSrno = retval2("2")
            For i = LBound(ReportSrno, 1) To UBound(ReportSrno, 1) Step 1
                For j = LBound(ReportSrno, 2) To UBound(ReportSrno, 2) Step 1
                    DispRecord(i, j) = ReportSrno(i, j)
                Next j
            Next i
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")
        totalrowint = retval2("1")
        Dim tempdate() As String
        ' The date range is again located through the "|PMS|" pointer in column 0 of the last row.
        tempdate = Split(DispRecord(totalrowint, 0), "|PMS|")
        cdt1 = DispRecord(totalrowint, tempdate(1))
        cdt2 = DispRecord(totalrowint, tempdate(1) + 1)
        pms.cdt1 = cdt1
        pms.cdt2 = cdt2


        JK_SettingDisplayBoard(Me, 0)

    End Sub


End Class
