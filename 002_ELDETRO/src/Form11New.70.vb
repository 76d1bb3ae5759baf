' Five menu handlers rerun an advance-payment report through PmsEssReportNet.ReportEssNet and
' refresh the display board with the result. Each one takes the current date window from pms.cdt1
' and pms.cdt2 and passes it, with the shared pms.DispStack and pms.DispRecord, to a report
' routine along with a fixed arptname code. The returned grid is copied into pms.DispRecord. A
' marker cell in that grid gives the row and column of the next date window, which is written back
' to pms.cdt1 and pms.cdt2. The handlers differ only in the routine they call and the arptname
' they pass.
#Region "Imports"

Imports System.Runtime.InteropServices   'for MousePointer
Imports ADODB
Imports VB = Microsoft.VisualBasic 'Compatibility.VB6
Imports Microsoft.Office.Interop
Imports System.Web
Imports pmsCommonNet


#End Region

Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Calls MR_Advpayment_Main with arptname 1; the handlers below repeat these steps with other
    ''' codes.
    ''' </summary>
    Public Sub AdjustToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AdjustToolStripMenuItem.Click
        'أGeneral Errors
        On Error Resume Next
        Dim retvar As Object
        Dim uptwordarray() As String
        Dim rowindex As Object
        Dim colindex As Object
        Dim newwinform As Object
        Dim dtstart As Date
        Dim dtend As Date
        Dim beststr As String = String.Empty
        Dim tempstr As String = String.Empty
        ' The shared window is the input range for the report call.
        dtstart = pms.cdt1
        dtend = pms.cdt2
        retvar = New PmsEssReportNet.ReportEssNet
        With retvar
            ' The result is read by key: "2" holds the grid and "1" holds the stack value, which
            ' is also the marker row.
            pms.retval2 = .MR_Advpayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstart, dtend, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=1)
        End With
        Dim arr As Object
        arr = pms.retval2.Item("2")

        ' Cells are copied one at a time across the bounds of the returned array, so
        ' pms.DispRecord must be at least that large. Cells outside those bounds keep their old
        ' values. For example, a 0..4 by 0..2 result overwrites 15 cells.
        For rowindex = LBound(arr, 1) To UBound(arr, 1)
            For colindex = LBound(arr, 2) To UBound(arr, 2)
                pms.DispRecord(rowindex, colindex) = arr(rowindex, colindex)
            Next
        Next

        ' Key "1" is used twice: as the new stack value and as the row of the marker cell.
        pms.DispStack = pms.retval2.Item("1")
        Dim tindex As Integer
        tindex = pms.retval2.Item("1")
        ' The marker cell in column 0 is split on "|PMS|". For example, "x|PMS|3|PMS|7" gives
        ' column "3" in element 1 and record row "7" in element 2.
        uptwordarray = Split(pms.DispRecord(tindex, 0), "|PMS|")
        tindex = Val(uptwordarray(2)) 'Index of the Record
        dtstart = pms.DispRecord(tindex, uptwordarray(1)) 'Start Range at first window
        ' The string column plus 1 is evaluated as a number, so with column "3" the end date comes
        ' from column 4 of the same row.
        dtend = pms.DispRecord(tindex, uptwordarray(1) + 1) 'End Range at first window
        ' Storing the new window means the next menu action starts from it.
        pms.cdt1 = dtstart
        pms.cdt2 = dtend
        SK_FrmCusparty.Close()
        ' The board is redrawn on Me unless NewWinFlag is positive.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newwinform, Me), 0)
    End Sub

    ''' <summary>
    ''' Same steps as the first handler, with arptname 2 for MR_Advpayment_Main.
    ''' </summary>
    Public Sub UnAdjustToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnAdjustToolStripMenuItem.Click
        'أGeneral Errors
        On Error Resume Next
        Dim retvar As Object
        Dim uptwordarray() As String
        Dim rowindex As Object
        Dim colindex As Object
        Dim newwinform As Object
        Dim dtstart As Date
        Dim dtend As Date
        Dim beststr As String = String.Empty
        Dim tempstr As String = String.Empty
        dtstart = pms.cdt1
        dtend = pms.cdt2
        retvar = New PmsEssReportNet.ReportEssNet
        With retvar
            pms.retval2 = .MR_Advpayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstart, dtend, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=2)
        End With
        Dim arr As Object
        arr = pms.retval2.Item("2")

        For rowindex = LBound(arr, 1) To UBound(arr, 1)
            For colindex = LBound(arr, 2) To UBound(arr, 2)
                pms.DispRecord(rowindex, colindex) = arr(rowindex, colindex)
            Next
        Next

        pms.DispStack = pms.retval2.Item("1")
        Dim tindex As Integer
        tindex = pms.retval2.Item("1")
        uptwordarray = Split(pms.DispRecord(tindex, 0), "|PMS|")
        tindex = Val(uptwordarray(2)) 'Index of the Record
        dtstart = pms.DispRecord(tindex, uptwordarray(1)) 'Start Range at first window
        dtend = pms.DispRecord(tindex, uptwordarray(1) + 1) 'End Range at first window
        pms.cdt1 = dtstart
        pms.cdt2 = dtend
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newwinform, Me), 0)
    End Sub

    ''' <summary>
    ''' Same steps, with arptname 3 for MR_Advpayment_Main.
    ''' </summary>
    Public Sub AllToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AllToolStripMenuItem4.Click
        'أGeneral Errors
        On Error Resume Next
        Dim retvar As Object
        Dim uptwordarray() As String
        Dim rowindex As Object
        Dim colindex As Object
        Dim newwinform As Object
        Dim dtstart As Date
        Dim dtend As Date
        Dim beststr As String = String.Empty
        Dim tempstr As String = String.Empty
        dtstart = pms.cdt1
        dtend = pms.cdt2
        retvar = New PmsEssReportNet.ReportEssNet
        With retvar
            pms.retval2 = .MR_Advpayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstart, dtend, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=3)
        End With
        Dim arr As Object
        arr = pms.retval2.Item("2")

        For rowindex = LBound(arr, 1) To UBound(arr, 1)
            For colindex = LBound(arr, 2) To UBound(arr, 2)
                pms.DispRecord(rowindex, colindex) = arr(rowindex, colindex)
            Next
        Next

        pms.DispStack = pms.retval2.Item("1")
        Dim tindex As Integer
        tindex = pms.retval2.Item("1")
        uptwordarray = Split(pms.DispRecord(tindex, 0), "|PMS|")
        ' Val reads only the leading number, so a non-numeric element 2 gives row 0.
        tindex = Val(uptwordarray(2)) 'Index of the Record
        dtstart = pms.DispRecord(tindex, uptwordarray(1)) 'Start Range at first window
        dtend = pms.DispRecord(tindex, uptwordarray(1) + 1) 'End Range at first window
        pms.cdt1 = dtstart
        pms.cdt2 = dtend
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newwinform, Me), 0)
    End Sub

    ''' <summary>
    ''' Same steps, but through MR_Advancepayment_Main with arptname 1.
    ''' </summary>
    Public Sub AdjustToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles AdjustToolStripMenuItem1.Click
        'أGeneral Errors
        On Error Resume Next
        Dim retvar As Object
        Dim uptwordarray() As String
        Dim rowindex As Object
        Dim colindex As Object
        Dim newwinform As Object
        Dim dtstart As Date
        Dim dtend As Date
        Dim beststr As String = String.Empty
        Dim tempstr As String = String.Empty
        dtstart = pms.cdt1
        dtend = pms.cdt2
        retvar = New PmsEssReportNet.ReportEssNet
        With retvar
            pms.retval2 = .MR_Advancepayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstart, dtend, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=1)
        End With
        Dim arr As Object
        arr = pms.retval2.Item("2")

        For rowindex = LBound(arr, 1) To UBound(arr, 1)
            For colindex = LBound(arr, 2) To UBound(arr, 2)
                pms.DispRecord(rowindex, colindex) = arr(rowindex, colindex)
            Next
        Next

        pms.DispStack = pms.retval2.Item("1")
        Dim tindex As Integer
        tindex = pms.retval2.Item("1")
        uptwordarray = Split(pms.DispRecord(tindex, 0), "|PMS|")
        tindex = Val(uptwordarray(2)) 'Index of the Record
        dtstart = pms.DispRecord(tindex, uptwordarray(1)) 'Start Range at first window
        dtend = pms.DispRecord(tindex, uptwordarray(1) + 1) 'End Range at first window
        pms.cdt1 = dtstart
        pms.cdt2 = dtend
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newwinform, Me), 0)
    End Sub

    ''' <summary>
    ''' Same steps through MR_Advancepayment_Main with arptname 2.
    ''' </summary>
    Public Sub UnAdjustToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles UnAdjustToolStripMenuItem1.Click
        'أGeneral Errors
        On Error Resume Next
        Dim retvar As Object
        Dim uptwordarray() As String
        Dim rowindex As Object
        Dim colindex As Object
        Dim newwinform As Object
        Dim dtstart As Date
        Dim dtend As Date
        Dim beststr As String = String.Empty
        Dim tempstr As String = String.Empty
        dtstart = pms.cdt1
        dtend = pms.cdt2
        retvar = New PmsEssReportNet.ReportEssNet
        With retvar
            pms.retval2 = .MR_Advancepayment_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, dtstart, dtend, pms.DispStack, pms.DispRecord, pms.LoginOperator, arptname:=2)
        End With
        Dim arr As Object
        arr = pms.retval2.Item("2")

        For rowindex = LBound(arr, 1) To UBound(arr, 1)
            For colindex = LBound(arr, 2) To UBound(arr, 2)
                pms.DispRecord(rowindex, colindex) = arr(rowindex, colindex)
            Next
        Next

        pms.DispStack = pms.retval2.Item("1")
        Dim tindex As Integer
        tindex = pms.retval2.Item("1")
        uptwordarray = Split(pms.DispRecord(tindex, 0), "|PMS|")
        tindex = Val(uptwordarray(2)) 'Index of the Record
        dtstart = pms.DispRecord(tindex, uptwordarray(1)) 'Start Range at first window
        ' The start and end dates are taken from adjacent columns of the marker's record row.
        dtend = pms.DispRecord(tindex, uptwordarray(1) + 1) 'End Range at first window
        pms.cdt1 = dtstart
        pms.cdt2 = dtend
        ' SK_FrmCusparty is closed before the board is refreshed with the new window.
        SK_FrmCusparty.Close()
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, newwinform, Me), 0)
    End Sub

End Class
