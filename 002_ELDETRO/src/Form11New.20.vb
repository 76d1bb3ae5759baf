' Runs analysis reports from menu commands and shows them in a grid, either on this form or on a
' new Form11New when NewWinFlag is positive. Each report handler passes the shared pms date range,
' connection string, display stack and record table to a ReportEssNet method. It then copies the
' returned table into pms.DispRecord and reads the stack position and the report's own date range
' back into pms. Last, it lays out the display board. The other handlers only reset this form and
' hide its combo boxes, or fill the first combo from a record set.
Option Strict Off
Option Explicit On
Partial Friend Class Form11New
    Inherits System.Windows.Forms.Form
    Implements IAnalyticsReportHost
    ''' <summary>
    ''' The three report handlers below repeat this pattern with a different ReportEssNet method, so
    ''' a change to the copy, date or display steps here must be made there too.
    ''' </summary>
    Public Sub mnuanalysisprofitproductwise_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysisprofitproductwise.Click
        ' Runtime errors are passed over and the next line runs, so a failed report call leaves
        ' pms.retval2, DispRecord and the dates as earlier steps left them.
        On Error Resume Next
        Dim R As Object
        Dim cdt1Local As Date
        Dim cdt2Local As Date
        ' These are working copies of the shared range: they go to the report call, are later
        ' replaced from the returned table, and only then stored back into pms.
        cdt1Local = ELDETRO.pms.CDt1
        cdt2Local = ELDETRO.pms.CDt2
        Dim objProductWisePro As New PmsEssReportNet.ReportEssNet
        ' Both forms are created on every call. In the new-window branch ES is pointed at ES1, so
        ' the report, focus and display board all use that one new form.
        Dim ES As New Form11New
        Dim ES1 As New Form11New
        Dim A() As String
        Dim DispStackPos As Integer
        Dim vInitC As Object
        Dim vInitR As Object
        If NewWinFlag > 0 Then
            ES = ES1
            ' The result is keyed: "2" holds the two-dimensional table of rows, and "1" holds the
            ' stack position of this report's row.
            pms.retval2 = objProductWisePro.ProfitProductWise_Main(ES, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            R = pms.retval2("2")

            ' Copies R cell by cell into the shared table at the same indices, so DispRecord must
            ' already cover every bound of R.
            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next
            ES1.MSHFlexGrid1.Focus()
        Else
            ' Runs only when this form is reused: old grid content is cleared and both combos are
            ' hidden before the report fills Me.
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objProductWisePro.ProfitProductWise_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        ' The position returned under "1" becomes both the new display stack value and the row the
        ' date range is read from.
        pms.DispStack = pms.retval2("1")
        DispStackPos = pms.retval2("1")
        ' Column 0 of that row holds a "|PMS|"-separated header whose second field is the column
        ' of the start date; the end date is in the next column. For example, a header "R|PMS|7"
        ' gives A(1) = "7", so the dates come from columns 7 and 8, since Option Strict Off turns
        ' "7" + 1 into 8.
        A = Split(pms.DispRecord(DispStackPos, 0), "|PMS|")
        cdt1Local = pms.DispRecord(DispStackPos, A(1))
        cdt2Local = pms.DispRecord(DispStackPos, A(1) + 1)
        ' Storing the report's range in pms makes the next report start from it.
        pms.CDt1 = cdt1Local
        pms.CDt2 = cdt2Local
        ' IIf evaluates both operands, then passes ES (the new window) when NewWinFlag is
        ' positive, otherwise this form.
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ES, Me), 0)
    End Sub
    ''' <summary>
    ''' Fills Combo1 from rs with rows whose accounttype field is 1, each entry built from the name,
    ''' four spaces and the code, then gives the list focus.
    ''' </summary>
    Private Sub mnuanalysisrateparty_Click()
        On Error Resume Next
        Dim rs As Object
        Dim ms As Object
        ms = 1154
        Combo1.Visible = True
        If rs.RecordCount > 0 Then rs.MoveFirst()
        Combo1.Items.Clear()
        Do While rs.EOF = False
            If rs.Fields("accounttype").value = 1 Then
                Combo1.Items.Add(rs.Fields("pname").value + "    " + Val(LTrim(RTrim(Str(rs.Fields("pcode").value)))))
            End If
            rs.MoveNext()
        Loop
        Combo1.Focus()
    End Sub
    ''' <summary>
    ''' Only clears the grid and hides both combos; no report is fetched.
    ''' </summary>
    Private Sub mnuanalysisrateratediff_Click()
        On Error Resume Next

        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    ''' <summary>
    ''' Same reset as the previous handler, with no report call.
    ''' </summary>
    Private Sub mnuanalysisratesalediff_Click()
        On Error Resume Next

        Call Form11Clear()
        Combo1.Visible = False
        Combo2.Visible = False
    End Sub
    ''' <summary>
    ''' Same pattern as the product-wise handler, calling IncomeReportParty_MaiN with two empty
    ''' strings and 0 as its last arguments.
    ''' </summary>
    Public Sub mnuanalysissingleparty_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuanalysissingleparty.Click
        On Error Resume Next
        Dim R As Object
        Dim cdt1Local As Date
        Dim cdt2Local As Date
        cdt1Local = ELDETRO.pms.CDt1
        cdt2Local = ELDETRO.pms.CDt2

        Dim objincomereportparty As New PmsEssReportNet.ReportEssNet
        Dim ES As New Form11New
        Dim ES1 As New Form11New
        Dim A() As String
        Dim DispStackPos As Integer
        Dim vInitC As Object
        Dim vInitR As Object
        If NewWinFlag > 0 Then
            ES = ES1
            pms.retval2 = objincomereportparty.IncomeReportParty_MaiN(ES, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next
            ES1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objincomereportparty.IncomeReportParty_MaiN(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        DispStackPos = pms.retval2("1")
        A = Split(pms.DispRecord(DispStackPos, 0), "|PMS|")
        cdt1Local = pms.DispRecord(DispStackPos, A(1))
        cdt2Local = pms.DispRecord(DispStackPos, A(1) + 1)
        pms.CDt1 = cdt1Local
        pms.CDt2 = cdt2Local
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ES, Me), 0)
    End Sub
    ''' <summary>
    ''' Same pattern, but RG_IncomeReportParty_Profit_Main takes no further arguments after the
    ''' login operator.
    ''' </summary>
    Public Sub mnucollectionwiseprofitreport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnucollectionwiseprofitreport.Click
        On Error Resume Next
        Dim R As Object
        Dim cdt1Local As Date
        Dim cdt2Local As Date
        cdt1Local = ELDETRO.pms.CDt1
        cdt2Local = ELDETRO.pms.CDt2
        Dim objIncProfitColltnParty As New PmsEssReportNet.ReportEssNet
        Dim ES As New Form11New
        Dim ES1 As New Form11New
        Dim A() As String
        Dim DispStackPos As Integer
        Dim vInitC As Object
        Dim vInitR As Object
        If NewWinFlag > 0 Then
            ES = ES1
            pms.retval2 = objIncProfitColltnParty.RG_IncomeReportParty_Profit_Main(ES, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next
            ES1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objIncProfitColltnParty.RG_IncomeReportParty_Profit_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next
            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        DispStackPos = pms.retval2("1")
        A = Split(pms.DispRecord(DispStackPos, 0), "|PMS|")
        cdt1Local = pms.DispRecord(DispStackPos, A(1))
        cdt2Local = pms.DispRecord(DispStackPos, A(1) + 1)
        pms.CDt1 = cdt1Local
        pms.CDt2 = cdt2Local
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ES, Me), 0)
    End Sub
    ''' <summary>
    ''' Same pattern with SK_ProductStockReport_Main; this handler has no Handles clause and takes
    ''' no event arguments.
    ''' </summary>
    Public Sub mnucomanamonthlytransactionstock_Click()
        On Error Resume Next
        Dim R As Object
        Dim cdt1Local As Date
        Dim cdt2Local As Date
        cdt1Local = ELDETRO.pms.CDt1
        cdt2Local = ELDETRO.pms.CDt2
        Dim objproductstkrpt As New PmsEssReportNet.ReportEssNet
        Dim ES As New Form11New
        Dim ES1 As New Form11New
        Dim A() As String
        Dim DispStackPos As Integer
        Dim vInitC As Object
        Dim vInitR As Object

        If NewWinFlag > 0 Then

            ES = ES1
            pms.retval2 = objproductstkrpt.SK_ProductStockReport_Main(ES, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next

            ES1.MSHFlexGrid1.Focus()
        Else
            Call Form11Clear()
            Combo1.Visible = False
            Combo2.Visible = False
            pms.retval2 = objproductstkrpt.SK_ProductStockReport_Main(Me, pms.ADOStrcnn, pms.UseReportDateUniv, cdt1Local, cdt2Local, pms.DispStack, pms.DispRecord, pms.LoginOperator, "", "", 0)
            R = pms.retval2("2")

            For vInitR = LBound(R, 1) To UBound(R, 1)

                For vInitC = LBound(R, 2) To UBound(R, 2)

                    pms.DispRecord(vInitR, vInitC) = R(vInitR, vInitC)
                Next
            Next

            MSHFlexGrid1.Focus()
        End If
        pms.DispStack = pms.retval2("1")
        DispStackPos = pms.retval2("1")
        ' As in the first handler, the dates come from the column named by the header's second
        ' field and the column after it.
        A = Split(pms.DispRecord(DispStackPos, 0), "|PMS|")
        cdt1Local = pms.DispRecord(DispStackPos, A(1))
        cdt2Local = pms.DispRecord(DispStackPos, A(1) + 1)
        pms.CDt1 = cdt1Local
        pms.CDt2 = cdt2Local
        Call Sk_ModSplitgrid.JK_SettingDisplayBoard(IIf(NewWinFlag > 0, ES, Me), 0)
    End Sub
End Class
