' Menu handlers of the report form, each running one report from PmsEssReportNet.ReportEssNet over
' the shared date range cdt1 and cdt2 and then showing it through JK_SettingDisplayBoard. Most
' handlers share one path: clear this form or target a new Form11New, call a *_Main report method
' that fills retval2, copy the 2-D array in retval2("2") into DispRecord cell by cell, store
' retval2("1") in DispStack, then read the report's own date range back out of that DispRecord row
' into cdt1 and cdt2. The order matters because the date lookup reads the row the copy has just
' written. The party counter expiry handler instead restores cdt1 and cdt2 after its call.
Imports System.Web
Imports AxMSHierarchicalFlexGridLib


Partial Class Form11New
    Inherits System.Windows.Forms.Form

    Public Sub ProductWisePartyBillToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ProductWisePartyBillToolStripMenuItem.Click
        ' With On Error Resume Next, any failing statement is skipped and the next one runs, so
        ' the later steps still execute if the report call or the copy fails.
        On Error Resume Next
        'productwisepartybill.column sale bill party wise
        Dim VIORETQ, I, J, K, LL, M, KK, retqty1, retqty, FRM2 As Object
        Dim sum As Double
        Dim LS As String = ""
        Dim DISPALY, XX, RR, grp1, grp2 As String
        Dim i2, grp3, grp4 As String

        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        LocDT1 = cdt1
        LocDT2 = cdt2


        ' Clears this form and hides both combo boxes before the report writes into it.
        Form11Clear()

        Combo1.Visible = False
        Combo2.Visible = False

        Dim xRepDB As New PmsEssReportNet.ReportEssNet

        ' Cell (1, 1) of the SK_FrmCusparty grid gates this report; only a value of exactly 1 runs
        ' it.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1)) = 1 Then
            ' cdt1 and cdt2 are passed here; at this point they hold the same values as LocDT1 and
            ' LocDT2.
            retval2 = xRepDB.ProductWiseSaleReportDetail_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            VIORETQ = retval2("2")
            ' Bounds come from the returned array on both dimensions, so the copy works whatever
            ' its lower bounds are, but DispRecord must be at least as large in each dimension.
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
        End If
        ' retval2("1") is both the new DispStack and, below, the DispRecord row that holds this
        ' report's dates.
        DispStack = retval2("1")

        Dim h As Integer
        Dim tmparr() As String
        Dim str As String
        h = retval2("1")

        ' Cell 0 of that row carries a column index after the "|PMS|" marker. For "x|PMS|5",
        ' tmparr(1) is "5", so the dates are read from columns 5 and 6; the string plus 1 becomes
        ' the number 6.
        tmparr = Split(DispRecord(h, 0), "|PMS|")
        LocDT1 = DispRecord(h, tmparr(1))
        LocDT2 = DispRecord(h, tmparr(1) + 1)

        ' The report's own range replaces the shared dates, so the next report starts from it.
        cdt1 = LocDT1
        cdt2 = LocDT2

        ' Shows the result through JK_SettingDisplayBoard with 0, after cdt1 and cdt2 already hold
        ' the report's dates.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM2, Me), 0)
        ' The selection form is closed only after its grid flag has been read.
        SK_FrmCusparty.Close()
    End Sub

    Public Sub PartyWiseToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartyWiseToolStripMenuItem1.Click
        On Error Resume Next
        'productwisepartybill.column sale bill party wise
        Dim VIORETQ, I, J, K, LL, M, KK, retqty1, retqty, FRM2 As Object
        Dim sum As Double
        Dim LS As String = ""
        Dim DISPALY, XX, RR, grp1, grp2 As String
        Dim i2, grp3, grp4 As String

        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        LocDT1 = cdt1
        LocDT2 = cdt2


        Form11Clear()

        Combo1.Visible = False
        Combo2.Visible = False

        Dim xRepDB As New PmsEssReportNet.ReportEssNet

        ' Cell (2, 1) of the SK_FrmCusparty grid gates this party-wise report; only a value of
        ' exactly 1 runs it.
        If Val(SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1)) = 1 Then
            ' LocDT1 and LocDT2 still equal cdt1 and cdt2 here, so this report gets the same range
            ' as the product-wise one.
            retval2 = xRepDB.AnalysisProductParty_Main(Me, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
        End If
        DispStack = retval2("1")


        Dim h As Integer
        Dim tmparr() As String
        Dim str As String
        h = retval2("1")

        ' Same lookup as the other handlers: tmparr(1) names the DispRecord column holding the
        ' start date, and the next column holds the end date.
        tmparr = Split(DispRecord(h, 0), "|PMS|")
        LocDT1 = DispRecord(h, tmparr(1))
        LocDT2 = DispRecord(h, tmparr(1) + 1)

        cdt1 = LocDT1
        cdt2 = LocDT2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM2, Me), 0)
        SK_FrmCusparty.Close()
    End Sub

    ''' <summary>
    ''' Unlike the other handlers, this one neither copies a result into DispRecord nor reads dates
    ''' from a stack row.
    ''' </summary>
    Private Sub PartyCounterExpiryToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PartyCounterExpiryToolStripMenuItem.Click
        On Error Resume Next
        Dim FRM2 As Object
        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        ' The final True is passed only by this call; the other arguments match those given to the
        ' ReportEssNet methods.
        PartyCounterExpiry(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0, True)
        ' cdt1 and cdt2 are put back to the values held before the call, so whatever the routine
        ' leaves in them does not carry over.
        cdt1 = LocDT1
        cdt2 = LocDT2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, FRM2, Me), 0)
    End Sub


    Public Sub mnurptheadproductcompanywise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnurptheadproductcompanywise.Click
        On Error Resume Next

        Dim amt, amt1 As Object

        Dim VIORETQ, I, J, K, LL, M, KK, RETQ, retqty As Object

        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        Dim xRepDB As New PmsEssReportNet.ReportEssNet
        ' Two new forms are created; tempform takes tempform1 only in the new-window branch,
        ' otherwise it stays an unused fresh form while the report goes to Me.
        Dim tempform As New Form11New
        Dim tempform1 = New Form11New

        If NewWinFlag > 0 Then
            ' A positive NewWinFlag sends the report to the new form and leaves this form's
            ' contents as they are.
            tempform = tempform1
            retval2 = xRepDB.SK_SaleTransferHQRCOMPReport_150208_Main(tempform, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            ' Focus goes to the grid of the form that received the report, so the user lands on
            ' the result.
            tempform1.MSHFlexGrid1.Focus()
        Else
            ' In the same-window branch this form is cleared first, because the report is written
            ' into it.
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = xRepDB.SK_SaleTransferHQRCOMPReport_150208_Main(Me, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)

            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' Runs after either branch, so the stack position and date lookup work the same way for
        ' both targets.
        DispStack = retval2("1")

        Dim h As Integer
        Dim tmparr() As String
        Dim str As String
        h = retval2("1")

        tmparr = Split(DispRecord(h, 0), "|PMS|")
        LocDT1 = DispRecord(h, tmparr(1))
        LocDT2 = DispRecord(h, tmparr(1) + 1)

        cdt1 = LocDT1
        cdt2 = LocDT2

        ' tempform is the form that received the report when NewWinFlag is positive, so the
        ' display board is set on that window.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
    End Sub

    Public Sub CompanyBillWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyBillWiseToolStripMenuItem.Click
        On Error Resume Next

        Dim amt, amt1 As Object

        Dim VIORETQ, I, J, K, LL, M, KK, RETQ, retqty As Object

        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        Dim xRepDB As New PmsEssReportNet.ReportEssNet
        Dim tempform As New Form11New
        Dim tempform1 = New Form11New

        If NewWinFlag > 0 Then
            tempform = tempform1
            ' Same flow as the handler above, only with the company-detail report method.
            retval2 = xRepDB.ProductWiseSaleReportDetailCompany_Main(tempform, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            tempform1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = xRepDB.ProductWiseSaleReportDetailCompany_Main(Me, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        ' retval2 here holds whichever branch's result was written last.
        DispStack = retval2("1")

        Dim h As Integer
        Dim tmparr() As String
        Dim str As String
        h = retval2("1")

        tmparr = Split(DispRecord(h, 0), "|PMS|")
        LocDT1 = DispRecord(h, tmparr(1))
        LocDT2 = DispRecord(h, tmparr(1) + 1)

        cdt1 = LocDT1
        cdt2 = LocDT2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
    End Sub

    Public Sub mnurptareaproductcompanywise_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnurptareaproductcompanywise.Click
        On Error Resume Next

        Dim amt, amt1 As Object

        Dim VIORETQ, I, J, K, LL, M, KK, RETQ, retqty As Object

        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        Dim xRepDB As New PmsEssReportNet.ReportEssNet
        Dim tempform As New Form11New
        Dim tempform1 = New Form11New

        If NewWinFlag > 0 Then
            tempform = tempform1
            ' Same flow again, with the district, product, company and area report method.
            retval2 = xRepDB.SaleReportDistrictProductCompanyArea_Main(tempform, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            tempform1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = xRepDB.SaleReportDistrictProductCompanyArea_Main(Me, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")


        Dim h As Integer
        Dim tmparr() As String
        Dim str As String
        h = retval2("1")

        ' The dates are read from the row just copied in, so this must follow the copy loop.
        tmparr = Split(DispRecord(h, 0), "|PMS|")
        LocDT1 = DispRecord(h, tmparr(1))
        LocDT2 = DispRecord(h, tmparr(1) + 1)

        cdt1 = LocDT1
        cdt2 = LocDT2

        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
    End Sub

    Public Sub CompanyBillWiseToolStripMenuItem1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CompanyBillWiseToolStripMenuItem1.Click
        On Error Resume Next

        Dim amt, amt1 As Object

        Dim VIORETQ, I, J, K, LL, M, KK, RETQ, retqty As Object

        Dim LocDT1, LocDT2 As Date
        LocDT1 = cdt1
        LocDT2 = cdt2

        Dim xRepDB As New PmsEssReportNet.ReportEssNet
        Dim tempform As New Form11New
        Dim tempform1 = New Form11New

        If NewWinFlag > 0 Then
            tempform = tempform1
            ' Same flow again, with the product-wise company and area detail method.
            retval2 = xRepDB.ProductWiseSaleReportDetailCompanyAArea_Main(tempform, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            tempform1.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False

            retval2 = xRepDB.ProductWiseSaleReportDetailCompanyAArea_Main(Me, ADOStrcnn, UseReportDateUniv, LocDT1, LocDT2, DispStack, DispRecord, LoginOperator, "", "", 0)
            VIORETQ = retval2("2")
            For K = LBound(VIORETQ, 1) To UBound(VIORETQ, 1)
                For LL = LBound(VIORETQ, 2) To UBound(VIORETQ, 2)
                    DispRecord(K, LL) = VIORETQ(K, LL)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If

        DispStack = retval2("1")

        Dim h As Integer
        Dim tmparr() As String
        Dim str As String
        h = retval2("1")

        ' For "x|PMS|3", tmparr(1) is "3", so LocDT1 comes from column 3 and LocDT2 from column 4
        ' of row h.
        tmparr = Split(DispRecord(h, 0), "|PMS|")
        LocDT1 = DispRecord(h, tmparr(1))
        LocDT2 = DispRecord(h, tmparr(1) + 1)

        cdt1 = LocDT1
        cdt2 = LocDT2

        ' cdt1 and cdt2 now hold the dates stored with the report, and the form that holds it is
        ' passed on for display.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, tempform, Me), 0)
    End Sub


End Class
