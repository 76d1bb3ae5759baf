' Menu handlers that run report queries through PmsEssReportNet.ReportEssNet and show the results
' in a Form11New grid. When NewWinFlag is positive the results go to a freshly created Form11New;
' otherwise this form is cleared and reused. Each handler reads the period from pms.cdt1 and
' pms.cdt2 and passes it, with the shared pms.DispStack and pms.DispRecord, to a report method. It
' then copies the returned two-dimensional array back into pms.DispRecord and takes the new stack
' position from the result. The period recorded at that position is written back to pms.cdt1 and
' pms.cdt2, and JK_SettingDisplayBoard finishes the display on the chosen form. Four handlers run
' their report only when the matching row of SK_FrmCusparty's grid holds 1 in column 1, and close
' that form afterwards whether or not the report ran.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO   'For File Handling Etc.
Imports System
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the product-wise challan report for the period in pms.cdt1 and pms.cdt2, with no check
    ''' against SK_FrmCusparty and without closing it.
    ''' </summary>
    Sub mnurptpurchallanproductwise_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnurptpurchallanproductwise.Click

        ' Any runtime error moves on to the next statement, so a failed report call leaves
        ' pms.retval2 holding its earlier result, and the later steps work on that.
        On Error Resume Next
        Dim DestrSPE As Object
        Dim DestrTmp As Object
        Dim DestrDifference As Object
        Dim StartDate As Date
        Dim EndDate As Date

        Dim yyyy As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        ' Both forms are created on every click; when NewWinFlag is positive SN5551 is pointed at
        ' Y4441, so a single form receives the report, gets focus and is passed to
        ' JK_SettingDisplayBoard.
        Dim SN5551 As New Form11New
        Dim Y4441 As New Form11New

        StartDate = pms.cdt1
        EndDate = pms.cdt2
        Dim datecolumns() As String
        ' A positive NewWinFlag sends the report to a new window; otherwise this form is cleared
        ' and its Combo1 and Combo2 are hidden before it is reused.
        If NewWinFlag > 0 Then
            SN5551 = Y4441

            ' The report method takes the shared stack and record buffers and returns a
            ' dictionary: key "1" is used as an integer position and key "2" as a two-dimensional
            ' record array.
            pms.retval2 = yyyy.K_Disp_ReportProductChallan_Main(SN5551, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DestrSPE = pms.retval2.Item("2")

            ' Copies the returned array cell by cell within its own bounds in both dimensions, so
            ' cells of pms.DispRecord outside those bounds keep their old values.
            For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                    pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                Next
            Next
            Y4441.MSHFlexGrid1.Focus()
        Else

            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = yyyy.K_Disp_ReportProductChallan_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

            DestrSPE = pms.retval2.Item("2")
            For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                    pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' Key "1" serves both as the stack pointer and as the row of pms.DispRecord that describes
        ' the report just produced.
        pms.DispStack = pms.retval2.Item("1")

        Dim i As Integer
        i = pms.retval2.Item("1")


        ' Column 0 of that row holds fields joined by "|PMS|", and field 1 is the column of the
        ' start date, with the end date in the next column. For example, "R|PMS|5" reads the start
        ' date from column 5 and the end date from column 6, because with Option Strict Off the
        ' string "5" plus 1 becomes 6.
        datecolumns = Split(pms.DispRecord(i, 0), "|PMS|")
        StartDate = pms.DispRecord(i, datecolumns(1))
        EndDate = pms.DispRecord(i, datecolumns(1) + 1)
        ' Writing the dates back makes the next report start from the period this report recorded.
        pms.cdt1 = StartDate
        pms.cdt2 = EndDate
        ' IIf evaluates both arguments but returns only the chosen form, so the display board is
        ' set on whichever form received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SN5551, Me), 0)
    End Sub

    ''' <summary>
    ''' Runs the report through a late-bound call to SK_PurOutReportCompWise_Main_Fast, but only
    ''' when row 1 of SK_FrmCusparty's grid holds 1.
    ''' </summary>
    Sub SupplierWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SupplierWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim TmpSearchStr As String = String.Empty


        Dim DestrSPE As Object
        Dim DestrTmp As Object
        Dim DestrDifference As Object
        Dim StartDate As Date
        Dim EndDate As Date

        Dim yyyy As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim SN5551 As New Form11New
        Dim Y4441 As New Form11New

        ' Val turns the cell text into a number, so an empty or non-numeric cell reads as 0 and
        ' the report is skipped; the display board is still set and SK_FrmCusparty is still
        ' closed.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            StartDate = pms.cdt1
            EndDate = pms.cdt2
            Dim datecolumns() As String

            If NewWinFlag > 0 Then
                SN5551 = Y4441

                ' CallByName looks the method up by name at run time, passes eight arguments and
                ' casts the result to a ListDictionary; a missing method or mismatched signature
                ' raises an error that On Error Resume Next passes over.
                Pms.retval2 = CType(CallByName(yyyy, "SK_PurOutReportCompWise_Main_Fast", CallType.Method, SN5551, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator), Collections.Specialized.ListDictionary)

                Y4441.MSHFlexGrid1.Focus()
            Else

                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                Pms.retval2 = CType(CallByName(yyyy, "SK_PurOutReportCompWise_Main_Fast", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, StartDate, EndDate, pms.DispStack, pms.DispRecord, pms.LoginOperator), Collections.Specialized.ListDictionary)

                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            ' The stack position and the period are taken from the result whichever window
            ' received the report.
            pms.DispStack = pms.retval2.Item("1")

            Dim i As Integer
            i = pms.retval2.Item("1")


            datecolumns = Split(pms.DispRecord(i, 0), "|PMS|")
            StartDate = pms.DispRecord(i, datecolumns(1))
            EndDate = pms.DispRecord(i, datecolumns(1) + 1)
            pms.cdt1 = StartDate
            pms.cdt2 = EndDate
        End If


        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SN5551, Me), 0)
        ' SK_FrmCusparty closes after every click of this item, so its selection grid has to be
        ' set again before the next report of this group.
        SK_FrmCusparty.Close()

    End Sub
    ''' <summary>
    ''' Runs SK_PurchaseOutstandingCompWise_MAIN for the current period when row 2 of
    ''' SK_FrmCusparty's grid holds 1.
    ''' </summary>
    Sub InDatePeriodToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InDatePeriodToolStripMenuItem.Click
        On Error Resume Next

        Dim TmpSearchStr As String = String.Empty

        Dim DestrSPE As Object
        Dim DestrTmp As Object
        Dim DestrDifference As Object
        Dim StartDate As Date
        Dim EndDate As Date

        Dim yyyy As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim SN5551 As New Form11New
        Dim Y4441 As New Form11New

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            StartDate = pms.cdt1
            EndDate = pms.cdt2
            Dim datecolumns() As String

            If NewWinFlag > 0 Then
                SN5551 = Y4441

                ' Passes pms.cdt1 and pms.cdt2 themselves rather than the local copies; the locals
                ' hold the same values here and are overwritten from the report's record
                ' afterwards.
                pms.retval2 = yyyy.SK_PurchaseOutstandingCompWise_MAIN(SN5551, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                Y4441.MSHFlexGrid1.Focus()
            Else

                ' The form is cleared only when it is reused; a new window was just created and
                ' needs no clearing.
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = yyyy.SK_PurchaseOutstandingCompWise_MAIN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            pms.DispStack = pms.retval2.Item("1")

            Dim i As Integer
            i = pms.retval2.Item("1")


            ' The same "|PMS|" layout as in the other handlers: field 1 names the start-date
            ' column and the end date sits one column to its right.
            datecolumns = Split(pms.DispRecord(i, 0), "|PMS|")
            StartDate = pms.DispRecord(i, datecolumns(1))
            EndDate = pms.DispRecord(i, datecolumns(1) + 1)
            pms.cdt1 = StartDate
            pms.cdt2 = EndDate
        End If

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SN5551, Me), 0)
        SK_FrmCusparty.Close()

    End Sub
    ''' <summary>
    ''' Runs RG_CompanyOutStandingReportHQRArea_Main when row 3 of SK_FrmCusparty's grid holds 1.
    ''' </summary>
    Sub HeadQtrAreaWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HeadQtrAreaWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim TmpSearchStr As String = String.Empty

        Dim DestrSPE As Object
        Dim DestrTmp As Object
        Dim DestrDifference As Object
        Dim StartDate As Date
        Dim EndDate As Date

        Dim yyyy As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim SN5551 As New Form11New
        Dim Y4441 As New Form11New

        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(3, 1)) = 1 Then
            StartDate = pms.cdt1
            EndDate = pms.cdt2
            Dim datecolumns() As String

            If NewWinFlag > 0 Then
                SN5551 = Y4441

                ' Receives the same eleven arguments as the other direct calls, ending with two
                ' empty strings and 0.
                pms.retval2 = yyyy.RG_CompanyOutStandingReportHQRArea_Main(SN5551, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                Y4441.MSHFlexGrid1.Focus()
            Else

                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = yyyy.RG_CompanyOutStandingReportHQRArea_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)

                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            ' Key "1" of the result becomes the new stack position before it is used to find the
            ' period row.
            pms.DispStack = pms.retval2.Item("1")

            Dim i As Integer
            i = pms.retval2.Item("1")


            datecolumns = Split(pms.DispRecord(i, 0), "|PMS|")
            StartDate = pms.DispRecord(i, datecolumns(1))
            EndDate = pms.DispRecord(i, datecolumns(1) + 1)
            pms.cdt1 = StartDate
            pms.cdt2 = EndDate
        End If

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SN5551, Me), 0)
        SK_FrmCusparty.Close()

    End Sub
    ''' <summary>
    ''' Runs AgeOutComp_MAIN_Fast by name when row 4 of SK_FrmCusparty's grid holds 1; rows 1 to 4
    ''' of that grid select the four handlers that read it.
    ''' </summary>
    Sub AgeWiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AgeWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim TmpSearchStr As String = String.Empty

        Dim DestrSPE As Object
        Dim DestrTmp As Object
        Dim DestrDifference As Object
        Dim StartDate As Date
        Dim EndDate As Date

        Dim yyyy As PmsEssReportNet.ReportEssNet = New PmsEssReportNet.ReportEssNet
        Dim SN5551 As New Form11New
        Dim Y4441 As New Form11New


        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(4, 1)) = 1 Then
            StartDate = pms.cdt1
            EndDate = pms.cdt2
            Dim datecolumns() As String

            If NewWinFlag > 0 Then
                SN5551 = Y4441

                ' Late-bound like the supplier-wise call, with the same eight arguments and a
                ' ListDictionary result.
                pms.retval2 = CType(CallByName(yyyy, "AgeOutComp_MAIN_Fast", CallType.Method, SN5551, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator), Collections.Specialized.ListDictionary)

                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                Y4441.MSHFlexGrid1.Focus()
            Else

                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                pms.retval2 = CType(CallByName(yyyy, "AgeOutComp_MAIN_Fast", CallType.Method, Me, pms.ADOStrcnn, pms.UseReportDateUniv, pms.cdt1, pms.cdt2, pms.DispStack, pms.DispRecord, pms.LoginOperator), Collections.Specialized.ListDictionary)

                ' Copies the age report's array into pms.DispRecord before the period row is read
                ' from it.
                DestrSPE = pms.retval2.Item("2")
                For DestrTmp = LBound(DestrSPE) To UBound(DestrSPE)
                    For DestrDifference = LBound(DestrSPE, 2) To UBound(DestrSPE, 2)
                        pms.DispRecord(DestrTmp, DestrDifference) = DestrSPE(DestrTmp, DestrDifference)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If
            pms.DispStack = pms.retval2.Item("1")

            Dim i As Integer
            i = pms.retval2.Item("1")


            ' If the period row has no "|PMS|" separator, datecolumns(1) raises an error that is
            ' passed over, so StartDate and EndDate keep the values read from pms.cdt1 and
            ' pms.cdt2, and those same values are written back.
            datecolumns = Split(pms.DispRecord(i, 0), "|PMS|")
            StartDate = pms.DispRecord(i, datecolumns(1))
            EndDate = pms.DispRecord(i, datecolumns(1) + 1)
            pms.cdt1 = StartDate
            pms.cdt2 = EndDate
        End If

        ' SN5551 is the report's window only when NewWinFlag is positive; otherwise it is an
        ' unused new form and Me is chosen.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, SN5551, Me), 0)
        SK_FrmCusparty.Close()
    End Sub
End Class
