' Menu handlers on the Form11New partial class that run a report and show it in a form's grid.
' Each handler reads the shared date range from Pms.cdt1 and Pms.cdt2 and calls a report method
' with the target form, the connection string, Pms.DispStack and Pms.DispRecord. It copies the
' returned two-dimensional array (item "2") into Pms.DispRecord and takes the new stack position
' from item "1". It then reads the date range back out of the record row that position points to,
' stores it in cdt1 and cdt2, and has JK_SettingDisplayBoard lay out the display.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.ComponentModel
Imports PMS
Imports PmsCommonNet
Imports System.IO
Imports ELDETRO.Pms_GstCommonMODULE
Imports System.Net.Http
Imports System.Web.Services
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports ZXing
Imports Microsoft.Office.Core
Imports Microsoft.Office.Interop
Imports pmsERPCOM
Imports ELDETRO.Sk_2016
Imports ELDETRO.PmsConstants
Imports System.Security.Cryptography
Imports System.Data.SqlClient
Imports Ionic.Zip
Imports System.IO.Compression
Imports PmsGuidSourceNet4v2
Imports System.Web.Script.Serialization
Imports pmsGstServiceReferenceNetV2.pmsGstInformationServiceV2Client
Imports pmsGstServiceReferenceNetV2

Partial Friend Class Form11New
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs MR_EmiList. When NewWinFlag is above zero the report fills a newly created Form11New;
	''' otherwise it refills this form after clearing its extra controls and hiding both combos.
	''' </summary>
	Public Sub EMIListingToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMIListingToolStripMenuItem.Click


        '*** MR EMI LIST ***
        On Error Resume Next

        Dim k, j, m As Object
        Dim StartDate As Date
        Dim EndDate As Date
        StartDate = Pms.cdt1
        EndDate = Pms.cdt2

        Dim EssReport2 As New PmsEssReport2Net.ReportEssReport2Net
        ' Both instances are created on every call, but in the new-window branch ChildForm is
        ' pointed at ChildForm2, so the report, the focus call and the display setup all use that
        ' one instance.
        Dim ChildForm As Form11New = New Form11New
        Dim ChildForm2 As Form11New = New Form11New
        If NewWinFlag > 0 Then
            ChildForm = ChildForm2
            Pms.retval2 = EssReport2.MR_EmiList(ChildForm, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")

            ' The loop bounds come from the returned array, so its rows and columns land at the
            ' same indices in Pms.DispRecord.
            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
            ChildForm2.MSHFlexGrid1.Focus()

        Else
            Module21.Extra1Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            Pms.retval2 = EssReport2.MR_EmiList(Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")
            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
            Me.MSHFlexGrid1.Focus()
        End If


        ' Item "1" is the new stack position; it becomes DispStack and also the row read just
        ' below.
        Pms.DispStack = Pms.retval2.Item("1")

        Dim l As Integer
        l = Pms.retval2.Item("1")
        Dim MainCode() As String
        ' Column 0 of the stack row holds text split on "|PMS|": element 1 is the column of the
        ' start date and element 2 is the row. For example, "x|PMS|3|PMS|5" gives a start date of
        ' DispRecord(5,3) and an end date of DispRecord(5,4); with Option Strict Off, "3" + 1 is
        ' computed as 4.
        MainCode = Split(Pms.DispRecord(l, 0), "|PMS|")
        l = Val(MainCode(2))
        StartDate = Pms.DispRecord(l, MainCode(1))
        EndDate = Pms.DispRecord(l, MainCode(1) + 1)

        ' The dates read from the report become the shared range that the next report call starts
        ' from.
        Pms.cdt1 = StartDate
        Pms.cdt2 = EndDate

        ' IIf evaluates both arguments and passes the child form when NewWinFlag is above zero,
        ' otherwise this form.
        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ChildForm, Me), 0)

    End Sub
	''' <summary>
	''' Follows the same steps as the EMI list handler, but calls MR_EmiDueList.
	''' </summary>
	Public Sub EMIDueListToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EMIDueListToolStripMenuItem.Click


        On Error Resume Next

        Dim k, j, m As Object
        Dim StartDate As Date
        Dim EndDate As Date
        StartDate = Pms.cdt1
        EndDate = Pms.cdt2

        Dim EssReport2 As New PmsEssReport2Net.ReportEssReport2Net
        Dim ChildForm As Form11New = New Form11New
        Dim ChildForm2 As Form11New = New Form11New
        If NewWinFlag > 0 Then
            ChildForm = ChildForm2
            Pms.retval2 = EssReport2.MR_EmiDueList(ChildForm, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")

            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
            ChildForm2.MSHFlexGrid1.Focus()

        Else
            Module21.Extra1Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            Pms.retval2 = EssReport2.MR_EmiDueList(Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")
            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
            Me.MSHFlexGrid1.Focus()
        End If


        Pms.DispStack = Pms.retval2.Item("1")

        Dim l As Integer
        l = Pms.retval2.Item("1")
        Dim MainCode() As String
        MainCode = Split(Pms.DispRecord(l, 0), "|PMS|")
        l = Val(MainCode(2))
        StartDate = Pms.DispRecord(l, MainCode(1))
        EndDate = Pms.DispRecord(l, MainCode(1) + 1)

        Pms.cdt1 = StartDate
        Pms.cdt2 = EndDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ChildForm, Me), 0)

    End Sub
	''' <summary>
	''' Follows the same steps as the EMI list handler, but calls K_Report_All_Main.
	''' </summary>
	Public Sub BankClearDateTransDateToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankClearDateTransDateToolStripMenuItem.Click


        On Error Resume Next

        Dim k, j, m As Object
        Dim StartDate As Date
        Dim EndDate As Date
        StartDate = Pms.cdt1
        EndDate = Pms.cdt2

        Dim EssReport2 As New PmsEssReport2Net.ReportEssReport2Net
        Dim ChildForm As Form11New = New Form11New
        Dim ChildForm2 As Form11New = New Form11New
        If NewWinFlag > 0 Then
            ChildForm = ChildForm2
            Pms.retval2 = EssReport2.K_Report_All_Main(ChildForm, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")

            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
            ChildForm2.MSHFlexGrid1.Focus()

        Else
            Module21.Extra1Clear()
            Me.Combo1.Visible = False
            Me.Combo2.Visible = False
            Pms.retval2 = EssReport2.K_Report_All_Main(Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")
            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
            Me.MSHFlexGrid1.Focus()
        End If


        Pms.DispStack = Pms.retval2.Item("1")

        Dim l As Integer
        l = Pms.retval2.Item("1")
        Dim MainCode() As String
        MainCode = Split(Pms.DispRecord(l, 0), "|PMS|")
        l = Val(MainCode(2))
        StartDate = Pms.DispRecord(l, MainCode(1))
        EndDate = Pms.DispRecord(l, MainCode(1) + 1)

        Pms.cdt1 = StartDate
        Pms.cdt2 = EndDate

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ChildForm, Me), 0)

    End Sub
	''' <summary>
	''' Always writes into this form and runs only after a choice has been made on SK_FrmCusparty.
	''' </summary>
	Public Sub BankCopyReportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BankCopyReportToolStripMenuItem.Click
        '*** MR copy report***
        On Error Resume Next

        Dim k, j, m, ChildForm As Object
        Dim StartDate As Date
        Dim EndDate As Date
        StartDate = Pms.cdt1
        EndDate = Pms.cdt2


        Module21.Extra1Clear()
        Me.Combo1.Visible = False
        Me.Combo2.Visible = False


        Dim EssReport As New PmsEssacNet.PmsEssac4

        ' The report runs only when cell (1,1) of the party form's grid equals 1. Otherwise
        ' Pms.retval2 still holds the previous report's result, and the lines below read from
        ' that.
        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            Pms.retval2 = EssReport.bankreport_main(Me, Pms.ADOStrcnn, Pms.UseReportDateUniv, StartDate, EndDate, Pms.DispStack, Pms.DispRecord, Pms.LoginOperator, "", "", 0)

            k = Pms.retval2.Item("2")

            For j = LBound(k, 1) To UBound(k, 1)
                For m = LBound(k, 2) To UBound(k, 2)
                    Pms.DispRecord(j, m) = k(j, m)
                Next m
            Next j
        End If

        Pms.DispStack = Pms.retval2.Item("1")

        Dim l As Integer
        l = Pms.retval2.Item("1")
        Dim MainCode() As String
        MainCode = Split(Pms.DispRecord(l, 0), "|PMS|")
        l = Val(MainCode(2))
        StartDate = Pms.DispRecord(l, MainCode(1))
        EndDate = Pms.DispRecord(l, MainCode(1) + 1)

        Pms.cdt1 = StartDate
        Pms.cdt2 = EndDate
        SK_FrmCusparty.Close()

        Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ChildForm, Me), 0)

    End Sub
	
	''' <summary>
	''' Has no Handles clause, so it runs only if wired elsewhere. PartyBillWiseReportList does the
	''' work, and a False result leaves before the display board is set up.
	''' </summary>
	Public Sub PartyBillWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)    
        On Error Resume Next
        Dim aa As Object
        If Not PartyBillWiseReportList() Then Exit Sub

        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, aa, Me), 0)

    End Sub

End Class
