' Six menu handlers each run one PmsMGTReportNet4 report over the period held in cdt1 and cdt2.
' The output goes to a fresh Form111 when NewWinFlag is positive, or else to this form after it is
' cleared and Combo1 and Combo2 are hidden. Five handlers take back a keyed result in retval2:
' item "2" is a two-dimensional array copied into DispRecord, and item "1" becomes dispstack and
' picks the DispRecord row the period is reread from. The period is stored back in cdt1 and cdt2
' for the next report, and JK_SettingDisplayBoard runs last.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Friend Class Form111
	Inherits System.Windows.Forms.Form
	Public Sub mnuterritorycriticalanalysisoverallhqtr_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallhqtr.Click
        ' With On Error Resume Next a failing step is skipped rather than ending the handler, so
        ' later steps run on whatever values were left, and those values still reach cdt1 and
        ' cdt2.
        On Error Resume Next
        Dim fromdate, todate As Date
        Dim i, j As Object
        fromdate = cdt1
        todate = cdt2
        Dim cls As New PmsMGTReportNet4.PmsMGTReportNet4
        ' As New gives each variable its own instance; f is then pointed at f111, so the report
        ' and the later Focus call target the same new window.
        Dim f111, f As New Form111

        ' A positive NewWinFlag sends the report to a new window and leaves this form's grid and
        ' combos as they are; otherwise this form is reset and reused as the target.
        If NewWinFlag > 0 Then
            f = f111
            retval2 = cls.SK_InvHQRReport_mAIN(f, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param As Object
            param = retval2.Item("2")
            ' The copy walks param's own bounds in both dimensions and writes to the same indices,
            ' so DispRecord must be at least that large; cells outside param's range keep their
            ' old contents.
            For i = LBound(param, 1) To UBound(param, 1)
                For j = LBound(param, 2) To UBound(param, 2)
                    DispRecord(i, j) = param(i, j)
                Next
            Next
            f111.MSHFlexGrid1.Focus()
        Else
            ' Form111Clear runs before this form is handed to the report call as its target.
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = cls.SK_InvHQRReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param1 As Object
            param1 = retval2.Item("2")
            For i = LBound(param1, 1) To UBound(param1, 1)
                For j = LBound(param1, 2) To UBound(param1, 2)
                    DispRecord(i, j) = param1(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' Item "1" serves twice: as the new dispstack and, converted to Integer, as the DispRecord
        ' row that holds the report's dates.
        dispstack = retval2.Item("1")
        Dim i1 As Integer
        i1 = retval2.Item("1")
        Dim datearr() As String
        ' Column 0 of that row holds text split on "|PMS|", and the second piece gives the
        ' start-date column, with the end date in the next column. Example: "abc|PMS|5" gives
        ' datearr(1) = "5", so fromdate comes from column 5. With Option Strict Off, "5" + 1 is
        ' evaluated numerically as 6, so todate comes from column 6.
        datearr = Split(DispRecord(i1, 0), "|PMS|")
        fromdate = DispRecord(i1, datearr(1))
        todate = DispRecord(i1, datearr(1) + 1)

        cdt1 = fromdate
        cdt2 = todate

        ' Called on Me even in the new-window branch, so this form's display board is set wherever
        ' the report went.
        JK_SettingDisplayBoard(Me, 0)
	End Sub
    ''' <summary>
    ''' Same flow as the handler above, with SK_InvHQRPartyReport_mAIN as the report; both branches
    ''' pass identical arguments apart from the target form.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallhqtrproduct_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallhqtrproduct.Click
        On Error Resume Next

        Dim fromdate, todate As Date
        Dim i, j As Object
        fromdate = cdt1
        todate = cdt2
        Dim cls As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111, f As New Form111

        If NewWinFlag > 0 Then
            f = f111
            retval2 = cls.SK_InvHQRPartyReport_mAIN(f, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param As Object
            param = retval2.Item("2")
            For i = LBound(param, 1) To UBound(param, 1)
                For j = LBound(param, 2) To UBound(param, 2)
                    DispRecord(i, j) = param(i, j)
                Next
            Next
            f111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = cls.SK_InvHQRPartyReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)

            Dim param1 As Object
            param1 = retval2.Item("2")
            For i = LBound(param1, 1) To UBound(param1, 1)
                For j = LBound(param1, 2) To UBound(param1, 2)
                    DispRecord(i, j) = param1(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        ' DispRecord has already been overwritten from item "2" before the date row is read, so
        ' the dates come from the fresh data.
        dispstack = retval2.Item("1")
        Dim i1 As Integer
        i1 = retval2.Item("1")
        Dim datearr() As String
        datearr = Split(DispRecord(i1, 0), "|PMS|")
        fromdate = DispRecord(i1, datearr(1))
        todate = DispRecord(i1, datearr(1) + 1)
        cdt1 = fromdate
        cdt2 = todate
        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Unlike the other handlers, SK_QuarterlySaleReport's return value is not used, so there is no
    ''' result copy or date-row lookup. cdt1 and cdt2 are set from the local dates, which start as
    ''' cdt1 and cdt2.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallnet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallnet.Click
        On Error Resume Next
        Dim fromdate, todate As Date
        Dim cls As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111, f As New Form111
        fromdate = cdt1
        todate = cdt2

        If NewWinFlag > 0 Then
            f = f111
            cls.SK_QuarterlySaleReport(f, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            f111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            cls.SK_QuarterlySaleReport(Me, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)

            Me.MSHFlexGrid1.Focus()
        End If
        cdt1 = fromdate
        cdt2 = todate
        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' SK_CommonReport_mAIN feeds the same copy and date lookup as the first handler.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallnetoppcscs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallnetoppcscs.Click
        On Error Resume Next
        Dim fromdate, todate As Date
        Dim i, j As Object
        fromdate = cdt1
        todate = cdt2
        Dim cls As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111, f As New Form111

        If NewWinFlag > 0 Then
            f = f111
            retval2 = cls.SK_CommonReport_mAIN(f, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param As Object
            param = retval2.Item("2")
            For i = LBound(param, 1) To UBound(param, 1)
                For j = LBound(param, 2) To UBound(param, 2)
                    DispRecord(i, j) = param(i, j)
                Next
            Next
            f111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = cls.SK_CommonReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param1 As Object
            param1 = retval2.Item("2")
            For i = LBound(param1, 1) To UBound(param1, 1)
                For j = LBound(param1, 2) To UBound(param1, 2)
                    DispRecord(i, j) = param1(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim i1 As Integer
        i1 = retval2.Item("1")
        Dim datearr() As String
        datearr = Split(DispRecord(i1, 0), "|PMS|")
        fromdate = DispRecord(i1, datearr(1))
        todate = DispRecord(i1, datearr(1) + 1)

        cdt1 = fromdate
        cdt2 = todate

        JK_SettingDisplayBoard(Me, 0)

    End Sub
    ''' <summary>
    ''' Apart from calling SalesAnalysisParty_mAIN, the steps match the other result-returning
    ''' handlers, so a change to the copy or the date lookup has to be repeated in each of them.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallparty.Click
        On Error Resume Next
        Dim fromdate, todate As Date
        Dim i, j As Object
        fromdate = cdt1
        todate = cdt2
        Dim cls As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111, f As New Form111

        If NewWinFlag > 0 Then
            f = f111
            retval2 = cls.SalesAnalysisParty_mAIN(f, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param As Object
            param = retval2.Item("2")
            For i = LBound(param, 1) To UBound(param, 1)
                For j = LBound(param, 2) To UBound(param, 2)
                    DispRecord(i, j) = param(i, j)
                Next
            Next
            f111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            retval2 = cls.SalesAnalysisParty_mAIN(Me, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param1 As Object
            param1 = retval2.Item("2")
            For i = LBound(param1, 1) To UBound(param1, 1)
                For j = LBound(param1, 2) To UBound(param1, 2)
                    DispRecord(i, j) = param1(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim i1 As Integer
        i1 = retval2.Item("1")
        Dim datearr() As String
        ' If the column 0 text has no "|PMS|" separator, datearr(1) is out of range; the error is
        ' skipped and fromdate and todate keep their values from before this lookup.
        datearr = Split(DispRecord(i1, 0), "|PMS|")
        fromdate = DispRecord(i1, datearr(1))
        todate = DispRecord(i1, datearr(1) + 1)

        cdt1 = fromdate
        cdt2 = todate

        JK_SettingDisplayBoard(Me, 0)
    End Sub
    ''' <summary>
    ''' Runs SK_InvPartyReport_mAIN with the same two targets and the same trailing "", "", 0
    ''' arguments as every other handler here.
    ''' </summary>
    Public Sub mnuterritorycriticalanalysisoverallpartyprsec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuterritorycriticalanalysisoverallpartyprsec.Click
        On Error Resume Next
        Dim fromdate, todate As Date
        Dim i, j As Object
        Dim cls As New PmsMGTReportNet4.PmsMGTReportNet4
        Dim f111, f As New Form111
        fromdate = cdt1
        todate = cdt2

        If NewWinFlag > 0 Then
            f = f111
            retval2 = cls.SK_InvPartyReport_mAIN(f, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)
            Dim param As Object
            param = retval2.Item("2")
            For i = LBound(param, 1) To UBound(param, 1)
                For j = LBound(param, 2) To UBound(param, 2)
                    DispRecord(i, j) = param(i, j)
                Next
            Next
            f111.MSHFlexGrid1.Focus()
        Else
            Form111Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False

            retval2 = cls.SK_InvPartyReport_mAIN(Me, ADOStrcnn, UseReportDateUniv, fromdate, todate, dispstack, DispRecord, LoginOperator, "", "", 0)

            Dim param1 As Object
            param1 = retval2.Item("2")
            For i = LBound(param1, 1) To UBound(param1, 1)
                For j = LBound(param1, 2) To UBound(param1, 2)
                    DispRecord(i, j) = param1(i, j)
                Next
            Next
            Me.MSHFlexGrid1.Focus()
        End If
        dispstack = retval2.Item("1")
        Dim i1 As Integer
        i1 = retval2.Item("1")
        Dim datearr() As String
        datearr = Split(DispRecord(i1, 0), "|PMS|")
        fromdate = DispRecord(i1, datearr(1))
        todate = DispRecord(i1, datearr(1) + 1)
        cdt1 = fromdate
        cdt2 = todate
        ' Runs after cdt1 and cdt2 are updated, so the new period is already stored when the
        ' display board is set.
        JK_SettingDisplayBoard(Me, 0)

    End Sub
End Class
