' Menu handlers that run outstanding-balance and sale bill-copy reports through
' PmsEssReportNet.ReportEssNet and show them either on this form or on a fresh Form11New. Each
' handler picks the target form from NewWinFlag and passes it the shared DispStack position and
' the DispRecord table. It then copies the returned table (key "2") back into DispRecord cell by
' cell. The returned key "1" becomes the new DispStack. That row's first cell, split on "|PMS|",
' names the column holding the report's date range, which is written back to cdt1 and cdt2.
' JK_SettingDisplayBoard runs last on the target form, after the stack and dates are updated.
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' Runs the all-party outstanding report for the current range. Under On Error Resume Next, a
    ''' failing statement is skipped and execution continues with the next one, so the handler never
    ''' raises to the caller.
    ''' </summary>
    Public Sub mnurptoutbillwiseallpartyDueDate_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnurptoutbillwiseallpartyDueDate.Click
    10:  On Error Resume Next
        Dim rowcnt, colcnt As Object
        Dim abc As Object
        Dim d1, d2 As Date

        ' d1 and d2 start as the current range but are overwritten from DispRecord after the
        ' report; this handler passes cdt1 and cdt2 to the report directly.
        d1 = cdt1 : d2 = cdt2

        Dim obj As New PmsEssReportNet.ReportEssNet
        ' F1 and newfrm are both new instances. When NewWinFlag > 0, F1 points at newfrm, so the
        ' report call and the display-board call target the same new window; otherwise both stay
        ' unused and Me is the target.
        Dim F1 As New Form11New
        Dim newfrm As New Form11New
        ' A positive NewWinFlag sends output to a separate window and leaves this form's grid as
        ' it is; otherwise this form is cleared and reused.
        If NewWinFlag > 0 Then
            F1 = newfrm
20:         retval2 = obj.SK_AllPartyOutStandingReportHQRArea_Main(F1, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)
30:         abc = retval2("2")
40:         For rowcnt = LBound(abc, 1) To UBound(abc, 1)
50:             For colcnt = LBound(abc, 2) To UBound(abc, 2)
60:                 DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
70:             Next
80:         Next
90:         newfrm.MSHFlexGrid1.Focus()
        Else
            ' Clearing first keeps rows of the previous report from mixing with the new one before
            ' the grid is refilled.
            Form11Clear()
100:        Combo1.Visible = False
110:        Combo2.Visible = False
120:        retval2 = obj.SK_AllPartyOutStandingReportHQRArea_Main(Me, ADOStrcnn, UseReportDateUniv, cdt1, cdt2, DispStack, DispRecord, LoginOperator, "", "", 0)

            ' Key "2" holds a two-dimensional table. The nested loops follow its own
            ' LBound..UBound ranges, so only the cells the report returned are written into
            ' DispRecord and any other cells keep their values.
            abc = retval2("2")
130:        For rowcnt = LBound(abc, 1) To UBound(abc, 1)
140:            For colcnt = LBound(abc, 2) To UBound(abc, 2)
150:                DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
160:            Next
170:        Next
180:        MSHFlexGrid1.Focus()
        End If


190:    DispStack = retval2("1")

200:    Dim K As Integer, s() As String
210:     K = retval2("1")
220:    s = Split(DispRecord(K, 0), "|PMS|")
230:    d1 = DispRecord(K, s(1))
240:    d2 = DispRecord(K, s(1) + 1)


250:    cdt1 = d1 : cdt2 = d2
260:    Call JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, newfrm, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the all-party handler, for the sale outstanding-by-payment-date report, but
    ''' here d1 and d2 are passed as the period.
    ''' </summary>
    Public Sub mnuoutstandingpaymentdate_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuoutstandingpaymentdate.Click
        On Error Resume Next
        Dim rowcnt, colcnt As Object
        Dim abc As Object
        Dim d1, d2 As Date

        d1 = cdt1 : d2 = cdt2

        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim F1 As New Form11New
        Dim newfrm As New Form11New
        If NewWinFlag > 0 Then
            F1 = newfrm
            retval2 = obj.RG_SaleOutStandingPayDate(F1, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, 0, "", "", "", 0)
            abc = retval2("2")
            For rowcnt = LBound(abc, 1) To UBound(abc, 1)
                For colcnt = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
                Next
            Next
            newfrm.MSHFlexGrid1.Focus()
        Else
            Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = obj.RG_SaleOutStandingPayDate(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, 0, "", "", "", 0)

            abc = retval2("2")
            For rowcnt = LBound(abc, 1) To UBound(abc, 1)
                For colcnt = LBound(abc, 2) To UBound(abc, 2)
                    DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If


        ' Key "1" is the row index the report wrote its header to; it becomes the current stack
        ' position.
        DispStack = retval2("1")

        Dim K As Integer, s() As String
        K = retval2("1")
        ' The header cell has the form "text|PMS|column", and s(1) is the column of the start
        ' date, with the end date in the next column. For example, "X|PMS|4" gives s(1) = "4", so
        ' d1 = DispRecord(K, 4) and d2 = DispRecord(K, 5), because "4" + 1 is evaluated
        ' numerically.
        s = Split(DispRecord(K, 0), "|PMS|")
        d1 = DispRecord(K, s(1))
        d2 = DispRecord(K, s(1) + 1)


        ' Carrying the recovered range into cdt1 and cdt2 makes the next report start from the
        ' period this report actually used.
        cdt1 = d1 : cdt2 = d2
        ' IIf evaluates both arguments but passes only the chosen form; with NewWinFlag > 0 that
        ' is the window filled above.
        Call JK_SettingDisplayBoard(IIf(Me.NewWinFlag > 0, newfrm, Me), 0)
    End Sub

    ''' <summary>
    ''' Product-wise bill-copy report. It runs only when cell (1,1) of SK_FrmCusparty's grid equals
    ''' 1; otherwise only the display-board call at the end executes.
    ''' </summary>
    Private Sub ToolStripMenuItem11_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem11.Click
        On Error Resume Next
        Dim rowcnt, colcnt As Object
        ' d1 and d2 are Object here, so they hold whatever values DispRecord returns, with no
        ' conversion to Date.
        Dim d1 As Object
        Dim d2 As Object
        Dim abc As Object


        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim F1 As New Form11New

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            d1 = cdt1 : d2 = cdt2

            If NewWinFlag > 0 Then
                Dim Newfrm As New Form11New
                F1 = Newfrm

10:             retval2 = obj.SaleReportBillCopyByProduct_Main_Fast(F1, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)
20:             abc = retval2("2")
30:             For rowcnt = LBound(abc, 1) To UBound(abc, 1)
40:                 For colcnt = LBound(abc, 2) To UBound(abc, 2)
50:                     DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
60:                 Next
70:             Next

80:             Newfrm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
90:             retval2 = obj.SaleReportBillCopyByProduct_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)

100:            abc = retval2("2")
110:            For rowcnt = LBound(abc, 1) To UBound(abc, 1)
120:                For colcnt = LBound(abc, 2) To UBound(abc, 2)
130:                    DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
140:                Next
150:            Next

160:            MSHFlexGrid1.Focus()
            End If

170:        DispStack = retval2("1")

180:        Dim K As Integer : Dim s() As String
190:        K = retval2("1")
200:        s = Split(DispRecord(K, 0), "|PMS|")
210:        d1 = DispRecord(K, s(1))
220:        d2 = DispRecord(K, s(1) + 1)
230:        cdt1 = d1 : cdt2 = d2
        End If

        ' Runs whether or not the report ran. When NewWinFlag > 0, F1 is either the filled new
        ' window or, if the grid check failed, the instance created with F1's declaration.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, F1, Me), 0)


    End Sub

    ''' <summary>
    ''' Party-wise custom-date bill-copy report, gated on the same SK_FrmCusparty cell (1,1) as the
    ''' product-wise handler.
    ''' </summary>
    Public Sub PartyWiseToolStripMenuItem_Click_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles PartyWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim rowcnt, colcnt As Object
        Dim d1, d2 As Object
        Dim abc As Object
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim F1 As New Form11New

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(1, 1) = 1 Then
            d1 = cdt1 : d2 = cdt2

            If NewWinFlag > 0 Then
                Dim Newfrm As New Form11New
                F1 = Newfrm

                retval2 = obj.SaleReportBillCopyByPartyCustomDatewise_Main_Fast(F1, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)

                abc = retval2("2")
                For rowcnt = LBound(abc, 1) To UBound(abc, 1)
                    For colcnt = LBound(abc, 2) To UBound(abc, 2)
                        DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
                    Next
                Next

                Newfrm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = obj.SaleReportBillCopyByPartyCustomDatewise_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)

                abc = retval2("2")
                For rowcnt = LBound(abc, 1) To UBound(abc, 1)
                    For colcnt = LBound(abc, 2) To UBound(abc, 2)
                        DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If

            DispStack = retval2("1")

            Dim K As Integer : Dim s() As String
            ' K and the "|PMS|" column in DispRecord(K, 0) locate the date range exactly as in the
            ' outstanding handlers.
            K = retval2("1")
            s = Split(DispRecord(K, 0), "|PMS|")
            d1 = DispRecord(K, s(1))
            d2 = DispRecord(K, s(1) + 1)
            cdt1 = d1 : cdt2 = d2
        End If

        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, F1, Me), 0)
    End Sub
    ''' <summary>
    ''' Date-wise product bill-copy report, gated on SK_FrmCusparty cell (2,1) instead of (1,1).
    ''' </summary>
    Public Sub DateWiseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DateWiseToolStripMenuItem.Click
        On Error Resume Next
        Dim rowcnt, colcnt As Object
        Dim d1, d2 As Object
        Dim abc As Object
        Dim obj As New PmsEssReportNet.ReportEssNet
        Dim F1 As New Form11New

        If SK_FrmCusparty.MSHFlexGrid1.TextMatrix(2, 1) = 1 Then
            d1 = cdt1 : d2 = cdt2

            ' The title goes into the current stack row before the call, so the report receives it
            ' through the DispRecord table passed to it.
            DispRecord(DispStack, 0) = "SALE REPORT BILL COPY [DATEWISE]"

            If NewWinFlag > 0 Then
                Dim Newfrm As New Form11New
                F1 = Newfrm



                retval2 = obj.SaleReportBillCopyByProductDatewise_Main_Fast(F1, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)

                abc = retval2("2")
                For rowcnt = LBound(abc, 1) To UBound(abc, 1)
                    For colcnt = LBound(abc, 2) To UBound(abc, 2)
                        DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
                    Next
                Next


                Newfrm.MSHFlexGrid1.Focus()
            Else
                Form11Clear()
                Combo1.Visible = False
                Combo2.Visible = False
                retval2 = obj.SaleReportBillCopyByProductDatewise_Main_Fast(Me, ADOStrcnn, UseReportDateUniv, d1, d2, DispStack, DispRecord, LoginOperator, "", "", 0)

                abc = retval2("2")
                For rowcnt = LBound(abc, 1) To UBound(abc, 1)
                    For colcnt = LBound(abc, 2) To UBound(abc, 2)
                        DispRecord(rowcnt, colcnt) = abc(rowcnt, colcnt)
                    Next
                Next
                MSHFlexGrid1.Focus()
            End If


            DispStack = retval2("1")

            Dim K As Integer : Dim s() As String
            K = retval2("1")
            s = Split(DispRecord(K, 0), "|PMS|")
            d1 = DispRecord(K, s(1))
            d2 = DispRecord(K, s(1) + 1)
            cdt1 = d1 : cdt2 = d2
        End If

        ' As in the other bill-copy handlers, this runs even when the grid check fails, using Me
        ' or F1 depending on NewWinFlag.
        Call JK_SettingDisplayBoard(IIf(NewWinFlag > 0, F1, Me), 0)
    End Sub

End Class
