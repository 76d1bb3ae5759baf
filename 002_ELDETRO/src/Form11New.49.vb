' Five menu handlers each run one report through an external report object and then update the
' form's shared display state from the result. Each handler takes the current period from cdt1 and
' cdt2. NewWinFlag decides whether the report draws into a fresh Form11New or into this form. The
' handler copies the returned matrix into DispRecord and stores the returned stack position in
' DispStack. It then reads the period back out of the stored rows into cdt1 and cdt2, and calls
' JK_SettingDisplayBoard on the form that received the report, which relies on the copy having
' been done first.
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost

    ''' <summary>
    ''' The report receives the period from cdt1 and cdt2. At the end that period is replaced by
    ''' dates read from the report's stored rows, so the next report can start from different dates
    ''' than were passed in here.
    ''' </summary>
    Public Sub SaleRegisterPartyDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaleRegisterPartyDetailToolStripMenuItem.Click
        ' With errors resumed, any failing statement is skipped and the handler carries on. For
        ' example, if the header text splits into fewer than three parts, PStack keeps the stack
        ' position, x1 and x2 keep the old period, and cdt1 and cdt2 end up unchanged.
        On Error Resume Next
        Dim M2, I, J As Object
        Dim x1, x2 As Date
        x1 = cdt1
        x2 = cdt2
        Dim oPmsEssac As New PmsEssacNet.PmsEssac4
        ' As New on both names builds two separate forms. In the new-window branch Oform11 is then
        ' pointed at the second form, so the report and the grid focus go to the same window. In
        ' the other branch Oform11 is not chosen below.
        Dim Oform11, Oform11b As New Form11New
        If NewWinFlag > 0 Then
            Oform11 = Oform11b
            retval2 = oPmsEssac.SalesRegisterPartyDetail_Main(Oform11, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            ' Copies cell by cell over the returned matrix's own bounds, so DispRecord cells
            ' outside those bounds keep whatever they held before.
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            Oform11b.MSHFlexGrid1.Focus()
        Else
            ' This form's extra fields are cleared and both combos hidden only when this form is
            ' reused, before the report draws into it.
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = oPmsEssac.SalesRegisterPartyDetail_Main(Me, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' DispStack is taken from the result in both branches, and it is passed to every later
        ' report call in this file.
        DispStack = retval2("1")
        Dim PStack As Integer = retval2("1")
        ' The returned stack position names a row whose column 0 holds text joined with "|PMS|".
        ' Part 2 of that text gives a second row index and part 1 gives a column. For example,
        ' parts "x", "5", "3" set PStack to 3 and read the period from DispRecord(3, 5) and
        ' DispRecord(3, 6). The string "5" plus 1 is converted to the number 6.
        Dim LineData() As String = Split(DispRecord(PStack, 0), "|PMS|")
        PStack = Val(LineData(2))
        x1 = DispRecord(PStack, LineData(1))
        x2 = DispRecord(PStack, LineData(1) + 1)
        ' Writing the period back means the next report opened from any of these menus starts from
        ' the dates stored with this one.
        cdt1 = x1
        cdt2 = x2
        ' IIf evaluates both of its arguments, but both are plain form references here. The board
        ' is set up on the form that actually received the report.
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Oform11, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow as the party-detail sales handler, but running the account purchase register from
    ''' the same report class.
    ''' </summary>
    Public Sub PurchaseRegisterAccountToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseRegisterAccountToolStripMenuItem.Click
        On Error Resume Next
        Dim M2, I, J As Object
        Dim x1, x2 As Date
        x1 = cdt1
        x2 = cdt2
        Dim oPmsEssac As New PmsEssacNet.PmsEssac4
        Dim Oform11, Oform11b As New Form11New
        If NewWinFlag > 0 Then
            Oform11 = Oform11b
            retval2 = oPmsEssac.PurchaseRegisterAccount_MAIN(Oform11, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            Oform11b.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = oPmsEssac.PurchaseRegisterAccount_MAIN(Me, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim PStack As Integer = retval2("1")
        Dim LineData() As String = Split(DispRecord(PStack, 0), "|PMS|")
        PStack = Val(LineData(2))
        x1 = DispRecord(PStack, LineData(1))
        x2 = DispRecord(PStack, LineData(1) + 1)
        cdt1 = x1
        cdt2 = x2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Oform11, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow again, running the single-company purchase register with the identical argument
    ''' list.
    ''' </summary>
    Public Sub PurchaseRegisterSupplierDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PurchaseRegisterSupplierDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim M2, I, J As Object
        Dim x1, x2 As Date
        x1 = cdt1
        x2 = cdt2
        Dim oPmsEssac As New PmsEssacNet.PmsEssac4
        Dim Oform11, Oform11b As New Form11New
        If NewWinFlag > 0 Then
            Oform11 = Oform11b
            retval2 = oPmsEssac.PurchaseRegisterSingleCompany_Main(Oform11, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            Oform11b.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = oPmsEssac.PurchaseRegisterSingleCompany_Main(Me, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim PStack As Integer = retval2("1")
        Dim LineData() As String = Split(DispRecord(PStack, 0), "|PMS|")
        PStack = Val(LineData(2))
        x1 = DispRecord(PStack, LineData(1))
        x2 = DispRecord(PStack, LineData(1) + 1)
        cdt1 = x1
        cdt2 = x2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Oform11, Me), 0)

    End Sub

    ''' <summary>
    ''' Same flow, running the product-by-supplier purchase report.
    ''' </summary>
    Public Sub ProductWisePurchaseSupplierDetailToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProductWisePurchaseSupplierDetailToolStripMenuItem.Click
        On Error Resume Next
        Dim M2, I, J As Object
        Dim x1, x2 As Date
        x1 = cdt1
        x2 = cdt2
        ' A different class from the PmsEssac4 used above, but called with the same arguments, and
        ' its result is read through the same "1" and "2" keys.
        Dim oPmsEssac As New PmsEssReport2Net.ReportEssReport2Net
        Dim Oform11, Oform11b As New Form11New
        If NewWinFlag > 0 Then
            Oform11 = Oform11b
            retval2 = oPmsEssac.PurchaseReportProductBySupplier_MAIN(Oform11, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            Oform11b.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = oPmsEssac.PurchaseReportProductBySupplier_MAIN(Me, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        DispStack = retval2("1")
        Dim PStack As Integer = retval2("1")
        Dim LineData() As String = Split(DispRecord(PStack, 0), "|PMS|")
        PStack = Val(LineData(2))
        x1 = DispRecord(PStack, LineData(1))
        x2 = DispRecord(PStack, LineData(1) + 1)
        cdt1 = x1
        cdt2 = x2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Oform11, Me), 0)
    End Sub

    ''' <summary>
    ''' Same flow on the second report class, running the bill-wise shortage and surplus report.
    ''' </summary>
    Public Sub ShortageSurplusRegisterToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShortageSurplusRegisterToolStripMenuItem.Click
        On Error Resume Next
        Dim M2, I, J As Object
        Dim x1, x2 As Date
        x1 = cdt1
        x2 = cdt2
        Dim oPmsEssac As New PmsEssReport2Net.ReportEssReport2Net
        Dim Oform11, Oform11b As New Form11New
        If NewWinFlag > 0 Then
            Oform11 = Oform11b
            retval2 = oPmsEssac.Sk_ShortageSurplusBillwise_main(Oform11, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            Oform11b.MSHFlexGrid1.Focus()
        Else
            Extra1Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            retval2 = oPmsEssac.Sk_ShortageSurplusBillwise_main(Me, ADOStrcnn, UseReportDateUniv, x1, x2, DispStack, DispRecord, LoginOperator, "", "", 0)
            M2 = retval2("2")
            For I = LBound(M2, 1) To UBound(M2, 1)
                For J = LBound(M2, 2) To UBound(M2, 2)
                    DispRecord(I, J) = M2(I, J)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The stack position and the period are refreshed exactly as in the other handlers, so any
        ' change to the header text format must be matched in all five.
        DispStack = retval2("1")
        Dim PStack As Integer = retval2("1")
        Dim LineData() As String = Split(DispRecord(PStack, 0), "|PMS|")
        PStack = Val(LineData(2))
        x1 = DispRecord(PStack, LineData(1))
        x2 = DispRecord(PStack, LineData(1) + 1)
        cdt1 = x1
        cdt2 = x2
        JK_SettingDisplayBoard(IIf(NewWinFlag > 0, Oform11, Me), 0)
    End Sub

End Class
