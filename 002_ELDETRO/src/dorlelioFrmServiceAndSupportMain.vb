' Shows a sales or purchase dashboard: a chart of gross amounts grouped by day, week, month or
' year over the dtp1–dtp2 date range, with total, cash and credit figures beside it. Load reads
' the last saved view from parameter2 (dataset; criterion; chart type; colour set), sets the start
' date from the criterion and draws the chart. Search, the chart-type labels and the menus change
' the label texts, which both chart methods read to build their queries. Each draw saves the
' current view back to parameter2, so the next Load restores it. Panel2 drags the borderless form,
' and PrintDocument1 prints Panel1 as an image.
Imports System.Data.OleDb
Partial Public Class pmsFrmServiceAndSupportMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Drag flag for Panel2: set to 1 on mouse down and 0 on mouse up; MouseMove moves the form
    ''' only while it is 1.
    ''' </summary>
    Dim bit As Integer
    Dim p1 As Point
    ''' <summary>
    ''' Cursor position inside Panel2 at mouse down; MouseMove uses it as the grab offset.
    ''' </summary>
    Dim p2 As Point
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblCash As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblTotalBills As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents cmsCrit As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents lblChartType As System.Windows.Forms.Label
    Friend WithEvents Panel10 As System.Windows.Forms.Panel
    Friend WithEvents Panel11 As System.Windows.Forms.Panel
    Friend WithEvents flp As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblGraphMsg As System.Windows.Forms.Label

    ''' <summary>
    ''' Redraws Chart1 from the sale table for dtp1..dtp2, grouped by the lblCrit criterion, and
    ''' fills the gross, bill count, cash and credit labels. If no rows match, it shows lblGraphMsg
    ''' and leaves the figure labels as the caller set them.
    ''' </summary>
    Private Sub asPrepairChartForSaleDashBoard()
        ' Any failing statement is skipped and execution goes on, so a failed open or query leaves
        ' the labels unchanged instead of raising to the caller.
        On Error Resume Next
        Label4.Text = "Gross Sales"
        Label9.Text = "Cash Sales"
        Label11.Text = "Credit Sales"
        ' Unbinds and empties the chart first, so an early exit shows a blank chart rather than
        ' the previous one.
        Chart1.DataSource = Nothing
        Chart1.Series.Clear()
        Chart1.ChartAreas.Clear()
        lblGraphMsg.Visible = False
        Dim asCritID As Integer = 1

        ' Maps the criterion text, ignoring case, to 1 daily, 2 weekly, 3 monthly, 4 year; any
        ' other text falls back to daily.
        Select Case lblCrit.Text.ToUpper
            Case "WEEKLY"
                asCritID = 2
            Case "MONTHLY"
                asCritID = 3
            Case "FIN YEAR"
                asCritID = 4
            Case Else
                asCritID = 1
        End Select

        Dim asGetQry As String = String.Empty
        Dim oSqlCon As New OleDbConnection
        oSqlCon.ConnectionString = ADOStrcnn
        oSqlCon.Open()
        Dim oSqlDA As New OleDbDataAdapter
        Dim oDt As New DataTable
        Dim asSum As String = String.Empty


        ' The saved view is kept as one row; deleting before inserting stops duplicate
        ' DASHBOARDSTYLE rows from piling up.
        asGetQry = "delete from parameter2 where ucase(fieldname1)='DASHBOARDSTYLE'"
        Dim oOledCmd As New OleDbCommand
        oOledCmd = New OleDbCommand(asGetQry, oSqlCon)
        oOledCmd.ExecuteNonQuery()
        oOledCmd.Dispose()

        Dim asStyle As String = String.Empty

        ' Same layout Load splits on ";", for example "Sales;Weekly;Column;BrightPastel".
        asStyle = Label1.Text & ";" & lblCrit.Text & ";" & lblChartType.Text & ";" & lblColorSet.Text
        asGetQry = "insert into parameter2 (fieldname1,FiledValue2)" & _
                                    "values('DASHBOARDSTYLE',?)"


        oOledCmd = New OleDbCommand(asGetQry, oSqlCon)
        ' OleDb binds parameters by position, so the single "?" takes asStyle.
        oOledCmd.Parameters.AddWithValue("?", asStyle)
        oOledCmd.ExecuteNonQuery()
        oOledCmd.Dispose()
        Dim oChartSerChartType As DataVisualization.Charting.SeriesChartType
        ' Chart type and palette come from the current label texts, so a choice from the
        ' chart-type list takes effect on this redraw.
        oChartSerChartType = asReturnChartType(lblChartType.Text)
        Dim oPallet As DataVisualization.Charting.ChartColorPalette = asReturnChartPalette(lblColorSet.Text)


        ' Grouping by invoicetype gives one row per type; IIf puts that type's total in one column
        ' and 0 in the other. For example, cash 5000 and credit 3000 give rows (5000, 0) and (0,
        ' 3000), and summing each column later yields 5000 and 3000. Any other type adds 0 to
        ' both.
        asSum = "select iif(invoicetype=1,sum(gross ),0)  as CashAmt, " & _
            " iif(invoicetype=2,sum(gross ),0) as CreditAmt " & _
            " from sale where invdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by invoicetype "

        ' The date literals use the #MM/dd/yyyy# form that Access SQL expects, and BETWEEN
        ' includes both end dates.
        If asCritID = 1 Then
            ' One point per distinct invdate, in date order; the label is dd/MM/yy.
            asGetQry = "select format(invdate,'dd/MM/yy') as DtForm, sum(gross) as tot,count(invno) as TotInvno " & _
                " from sale  Where invdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by  invdate order by invdate"
        ElseIf asCritID = 2 Then
            ' One point per week-of-year and year, such as "14-2024"; no ORDER BY is given, so
            ' point order is left to the database.
            asGetQry = "select format(invdate,'ww-yyyy') as DtForm, sum(gross) as tot,count(invno) as TotInvno " & _
            " from sale  Where invdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by format(invdate,'ww-yyyy') "
        ElseIf asCritID = 3 Then
            ' The numeric month and year are grouped as well so they can be used in ORDER BY; the
            ' label is short month and year, such as "Mar-24".
            asGetQry = "select format(invdate,'MMM-yy') as DtForm, sum(gross) as tot,count(invno) as TotInvno " & _
            " from sale  Where invdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by format(invdate,'MMM-yy'), val(format(invdate,'MM')), val(format(invdate,'yyyy')) " & _
            " order by val(format(invdate,'MM')), val(format(invdate,'yyyy')) "
        ElseIf asCritID = 4 Then
            ' Groups by the calendar year of invdate, one point per year.
            asGetQry = "select format(invdate,'yyyy') as DtForm, sum(gross) as tot,count(invno) as TotInvno " & _
            " from sale  Where invdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by format(invdate,'yyyy'), val(format(invdate,'yyyy')) order by val(format(invdate,'yyyy')) "
        End If
        oSqlDA = New OleDbDataAdapter(asGetQry, oSqlCon)
        oSqlDA.Fill(oDt)
        oSqlDA.Dispose()

        ' No rows: the method closes the connection, writes the header text and shows the no-data
        ' message; the cash, credit and total labels stay untouched, so the caller turns its
        ' "Wait..." placeholders into 0.00.
        If oDt.Rows.Count = 0 Then
            oSqlDA.Dispose()
            oSqlCon.Close()
            lblMessage.Text = Label1.Text & " > " & lblCrit.Text & " [" & Format(dtp1.Value.Date, "dd/MM/yy") & " To " & Format(dtp2.Value.Date, "dd/MM/yy") & "]"
            lblGraphMsg.Text = "Sorry, No Such Types Of Information Found To Prepair A Chart."
            lblGraphMsg.Visible = True
            Exit Sub
        Else
            ' The cash and credit split is only queried once chart data exists.
            oSqlDA = New OleDbDataAdapter(asSum, oSqlCon)
            Dim oDtSum As New DataTable
            oSqlDA.Fill(oDtSum)

            If Chart1.Series.Count > 0 Then
                Dim asToBeDel As Integer = Chart1.Series.Count - 1
                For I As Integer = asToBeDel To 0
                    Chart1.Series.RemoveAt(I)
                Next
            End If


            ' The chart binds to oDt; series and area are recreated so that only one series is
            ' bound to DtForm and tot.
            Chart1.DataSource = oDt
            Chart1.Series.Clear()
            Chart1.ChartAreas.Clear()
            Chart1.ChartAreas.Add("SaleGross")
            Chart1.Series.Add("Sale Gross")


            Chart1.Series(0).Palette = oPallet
            Chart1.Series(0).ChartType = oChartSerChartType
            Chart1.Series(0).XValueMember = "DtForm"
            Chart1.Series(0).YValueMembers = "Tot"


            Chart1.Series(0).IsValueShownAsLabel = True
            ' With IsValueShownAsLabel each point shows its value, and -90 turns those labels
            ' vertical so they fit over narrow columns.
            Chart1.Series(0).LabelAngle = -90

            Chart1.ChartAreas(0).AxisX.ScaleBreakStyle.StartFromZero = True
            Chart1.ChartAreas(0).AlignmentOrientation = 90
            Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = False
            ' Interval 1 prints every category on the X axis instead of letting the chart skip
            ' some.
            Chart1.ChartAreas(0).AxisX.LabelStyle.Interval = 1
            Chart1.ChartAreas(0).AxisX.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.WordWrap

            Dim ToT, ToTInvno, ToTCash, ToTCredit As Double

            ' Compute sums over every row (empty filter), so ToT is the range total and ToTInvno
            ' is the invoice count added up from each group.
            ToT = oDt.Compute("sum(tot)", String.Empty)
            ToTInvno = oDt.Compute("sum(TotInvno)", String.Empty)
            lblGross.Text = Format(ToT, "########0")
            lblTotalBills.Text = ToTInvno.ToString


            ' Adds up the per-type rows from asSum into single cash and credit totals, as in the
            ' 5000/3000 example above.
            ToTCash = oDtSum.Compute("sum(CashAmt)", String.Empty)
            ToTCredit = oDtSum.Compute("sum(CreditAmt)", String.Empty)
            lblCash.Text = Format(ToTCash, "########")
            lblCredit.Text = Format(ToTCredit, "########0")


            oSqlDA.Dispose()
            oSqlCon.Close()
            ' Header such as "Sales > Daily [01/03/24 To 08/03/24]", shown on both the data and
            ' no-data paths.
            lblMessage.Text = Label1.Text & " > " & lblCrit.Text & " [" & Format(dtp1.Value.Date, "dd/MM/yy") & " To " & Format(dtp2.Value.Date, "dd/MM/yy") & "]"
        End If
    End Sub
    ''' <summary>
    ''' Same steps as the sale version, but reads the purchase table, filtering and grouping by
    ''' sdate and counting sno; the captions read Purchase and the saved view is shared with the
    ''' sale dashboard.
    ''' </summary>
    Private Sub asPrepairChartForPurchaseDashBoard()
        On Error Resume Next
        Label4.Text = "Gross Purchase"
        Label9.Text = "Cash Purchase"
        Label11.Text = "Credit Purchase"
        Chart1.DataSource = Nothing
        Chart1.Series.Clear()
        Chart1.ChartAreas.Clear()
        lblGraphMsg.Visible = False
        Dim asCritID As Integer = 1

        Select Case lblCrit.Text.ToUpper
            Case "WEEKLY"
                asCritID = 2
            Case "MONTHLY"
                asCritID = 3
            Case "FIN YEAR"
                asCritID = 4
            Case Else
                asCritID = 1
        End Select

        Dim asGetQry As String = String.Empty
        Dim oSqlCon As New OleDbConnection
        oSqlCon.ConnectionString = ADOStrcnn
        oSqlCon.Open()
        Dim oSqlDA As New OleDbDataAdapter
        Dim oDt As New DataTable
        Dim asSum As String = String.Empty


        asGetQry = "delete from parameter2 where ucase(fieldname1)='DASHBOARDSTYLE'"
        Dim oOledCmd As New OleDbCommand
        oOledCmd = New OleDbCommand(asGetQry, oSqlCon)
        oOledCmd.ExecuteNonQuery()
        oOledCmd.Dispose()

        Dim asStyle As String = String.Empty

        asStyle = Label1.Text & ";" & lblCrit.Text & ";" & lblChartType.Text & ";" & lblColorSet.Text
        asGetQry = "insert into parameter2 (fieldname1,FiledValue2)" & _
                                    "values('DASHBOARDSTYLE',?)"


        oOledCmd = New OleDbCommand(asGetQry, oSqlCon)
        oOledCmd.Parameters.AddWithValue("?", asStyle)
        oOledCmd.ExecuteNonQuery()
        oOledCmd.Dispose()
        Dim oChartSerChartType As DataVisualization.Charting.SeriesChartType
        oChartSerChartType = asReturnChartType(lblChartType.Text)
        Dim oPallet As DataVisualization.Charting.ChartColorPalette = asReturnChartPalette(lblColorSet.Text)


        ' Cash and credit split for purchases, built the same way as the sale one, one row per
        ' invoicetype.
        asSum = "select iif(invoicetype=1,sum(gross ),0)  as CashAmt, " & _
            " iif(invoicetype=2,sum(gross ),0) as CreditAmt " & _
            " from purchase where sdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by invoicetype "

        If asCritID = 1 Then
            ' Daily purchase points, one per sdate in date order.
            asGetQry = "select format(sdate,'dd/MM/yy') as DtForm, sum(gross) as tot,count(sno) as TotInvno " & _
                " from purchase  Where sdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by  sdate order by sdate"
        ElseIf asCritID = 2 Then
            asGetQry = "select format(sdate,'ww-yyyy') as DtForm, sum(gross) as tot,count(sno) as TotInvno " & _
            " from purchase  Where sdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by format(sdate,'ww-yyyy') "
        ElseIf asCritID = 3 Then
            asGetQry = "select format(sdate,'MMM-yy') as DtForm, sum(gross) as tot,count(sno) as TotInvno " & _
            " from Purchase  Where sdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by format(sdate,'MMM-yy'), val(format(sdate,'MM')), val(format(invdate,'yyyy')) " & _
            " order by val(format(sdate,'MM')), val(format(invdate,'yyyy')) "
        ElseIf asCritID = 4 Then
            asGetQry = "select format(sdate,'yyyy') as DtForm, sum(gross) as tot,count(sno) as TotInvno " & _
            " from Purchase  Where sdate between #" & Format(dtp1.Value.Date, "MM/dd/yyyy") & "# and #" & Format(dtp2.Value.Date, "MM/dd/yyyy") & "# group by format(sdate,'yyyy'), val(format(invdate,'yyyy')) order by val(format(sdate,'yyyy')) "
        End If
        oSqlDA = New OleDbDataAdapter(asGetQry, oSqlCon)
        oSqlDA.Fill(oDt)
        oSqlDA.Dispose()

        If oDt.Rows.Count = 0 Then
            oSqlDA.Dispose()
            oSqlCon.Close()
            lblMessage.Text = Label1.Text & " > " & lblCrit.Text & " [" & Format(dtp1.Value.Date, "dd/MM/yy") & " To " & Format(dtp2.Value.Date, "dd/MM/yy") & "]"
            lblGraphMsg.Text = "Sorry, No Such Types Of Information Found To Prepair A Chart."
            lblGraphMsg.Visible = True
            Exit Sub
        Else
            oSqlDA = New OleDbDataAdapter(asSum, oSqlCon)
            Dim oDtSum As New DataTable
            oSqlDA.Fill(oDtSum)

            If Chart1.Series.Count > 0 Then
                Dim asToBeDel As Integer = Chart1.Series.Count - 1
                For I As Integer = asToBeDel To 0
                    Chart1.Series.RemoveAt(I)
                Next
            End If


            Chart1.DataSource = oDt
            Chart1.Series.Clear()
            Chart1.ChartAreas.Clear()
            ' The chart area name is only a key; the settings below reach it through
            ' ChartAreas(0).
            Chart1.ChartAreas.Add("PurchaseeGross")
            Chart1.Series.Add("Purchase Gross")


            Chart1.Series(0).Palette = oPallet
            Chart1.Series(0).ChartType = oChartSerChartType
            Chart1.Series(0).XValueMember = "DtForm"
            Chart1.Series(0).YValueMembers = "Tot"


            Chart1.Series(0).IsValueShownAsLabel = True
            Chart1.Series(0).LabelAngle = -90

            Chart1.ChartAreas(0).AxisX.ScaleBreakStyle.StartFromZero = True
            Chart1.ChartAreas(0).AlignmentOrientation = 90
            Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = False
            Chart1.ChartAreas(0).AxisX.LabelStyle.Interval = 1
            Chart1.ChartAreas(0).AxisX.LabelAutoFitStyle = DataVisualization.Charting.LabelAutoFitStyles.WordWrap

            Dim ToT, ToTInvno, ToTCash, ToTCredit As Double

            ToT = oDt.Compute("sum(tot)", String.Empty)
            ToTInvno = oDt.Compute("sum(TotInvno)", String.Empty)
            lblGross.Text = Format(ToT, "########0")
            lblTotalBills.Text = ToTInvno.ToString


            ToTCash = oDtSum.Compute("sum(CashAmt)", String.Empty)
            ToTCredit = oDtSum.Compute("sum(CreditAmt)", String.Empty)
            lblCash.Text = Format(ToTCash, "########")
            lblCredit.Text = Format(ToTCredit, "########0")


            oSqlDA.Dispose()
            oSqlCon.Close()
            lblMessage.Text = Label1.Text & " > " & lblCrit.Text & " [" & Format(dtp1.Value.Date, "dd/MM/yy") & " To " & Format(dtp2.Value.Date, "dd/MM/yy") & "]"
        End If
    End Sub
    ''' <summary>
    ''' A left click on PictureBox3 opens the criterion menu, placed using the click coordinates
    ''' taken relative to lblCrit.
    ''' </summary>
    Private Sub PictureBox3_MouseClick(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseClick
        On Error Resume Next
        If e.Button = Windows.Forms.MouseButtons.Left Then
            lblCrit.ContextMenuStrip = Nothing
            lblCrit.ContextMenuStrip = cmsCrit
            cmsCrit.Show(lblCrit, e.Location)
        End If
    End Sub
    ''' <summary>
    ''' Restores the saved view, picks a start date that suits the criterion, then draws the chart
    ''' once with "Wait..." placeholders showing.
    ''' </summary>
    Private Sub dorlelioFrmServiceAndSupportMain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next

        Dim asGetQry As String = String.Empty
        Dim oSqlCon As New OleDbConnection
        oSqlCon.ConnectionString = ADOStrcnn
        oSqlCon.Open()

        Dim oSqlDa As New OleDbDataAdapter
        Dim oDt As New DataTable


        ' UCase makes the key match regardless of how its case was stored.
        asGetQry = "Select * from parameter2 where ucase(fieldname1)='DASHBOARDSTYLE'"
        oSqlDa = New OleDbDataAdapter(asGetQry, oSqlCon)
        oSqlDa.Fill(oDt)

        ' Default used when no saved row exists; the first chart draw then saves it.
        Dim asStryleInfo As String = "Sales;Daily;Column;BrightPastel"
        If oDt.Rows.Count > 0 Then
            asStryleInfo = oDt.Rows(0).Item("filedvalue2").ToString
        Else
            ' No saved row: the range starts 7 days back, matching the Daily default.
            dtp1.Value = Now.Date.AddDays(-7)
        End If

        oSqlDa.Dispose()
        oDt.Dispose()

        ' A saved row whose value is blank gets replaced with a three-part view; with "Sales
        ' Dashboard" as the dataset text, neither branch of the dispatch below matches, so no
        ' chart is drawn.
        If asStryleInfo.Trim = "" Then
            asStryleInfo = "Sales Dashboard;Daily;Column"
            asGetQry = "insert into parameter2 (fieldname1,FiledValue2)" & _
                                    "values('DASHBOARDSTYLE','" & asStryleInfo & "')"
            Dim oolCmd As New OleDbCommand
            oolCmd = New OleDbCommand(asGetQry, oSqlCon)
            oolCmd.ExecuteNonQuery()
            oolCmd.Dispose()

        End If
        ' Parts are dataset, criterion, chart type and, optionally, colour set.
        Dim asTmpStr() As String = Split(asStryleInfo, ";")

        ' Only dtp1 changes here; dtp2 keeps its value. For example, Weekly on 22 March starts the
        ' range on 1 March (21 days back).
        If asTmpStr(1).ToUpper = "DAILY" Then
            dtp1.Value = Now.Date.AddDays(-7)
        ElseIf asTmpStr(1).ToUpper = "WEEKLY" Then
            dtp1.Value = Now.Date.AddDays(-21)
        ElseIf asTmpStr(1).ToUpper = "MONTHLY" Then
            dtp1.Value = Now.Date.AddMonths(-3)
        ElseIf asTmpStr(1).ToUpper = "FIN YEAR" Then
            ' Fin Year starts at the yearfrom value of the first company row.
            asGetQry = "select * from company"
            oSqlDa = New OleDbDataAdapter(asGetQry, oSqlCon)
            oDt = New DataTable
            oSqlDa.Fill(oDt)
            dtp1.Value = oDt.Rows(0).Item("yearfrom")
            oSqlDa.Dispose()
            oDt.Dispose()
        End If
        ' Lets the form repaint before the labels change and the queries run.
        Application.DoEvents()
        Label1.Text = asTmpStr(0)
        lblCrit.Text = asTmpStr(1)

        lblChartType.Text = asTmpStr(2)

        ' Older three-part values have no colour set, so lblColorSet keeps its designer value.
        If asTmpStr.Length > 3 Then
            lblColorSet.Text = asTmpStr(3)
        End If

        oSqlCon.Close()
        ' Placeholders show that a query is running; any still left after the draw are replaced
        ' with 0.00.
        lblGross.Text = "Wait..."
        lblTotalBills.Text = "Wait..."
        lblCash.Text = "Wait..."
        lblCredit.Text = "Wait..."

        ' Panel10 and Panel11 are visible only while the chart is being prepared.
        Panel10.Visible = True
        Panel11.Visible = True
        Application.DoEvents()
        ' Exact, case-sensitive match on the dataset text picks the query set.
        If Label1.Text = "Sales" Then
            asPrepairChartForSaleDashBoard()
        ElseIf Label1.Text = "Purchase" Then
            asPrepairChartForPurchaseDashBoard()
        End If
        Panel10.Visible = False
        Panel11.Visible = False

        ' The chart method writes these labels only when data is found, so any label still reading
        ' "Wait..." means no data (or a skipped error) and gets shown as zero.
        If lblGross.Text = "Wait..." Then lblGross.Text = "0.00"
        If lblTotalBills.Text = "Wait..." Then lblTotalBills.Text = "0.00"
        If lblCash.Text = "Wait..." Then lblCash.Text = "0.00"
        If lblCredit.Text = "Wait..." Then lblCredit.Text = "0.00"
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Redraws with the current labels and dates, following the same placeholder, draw and
    ''' zero-fill sequence as Load; each redraw also saves the view.
    ''' </summary>
    Private Sub btnSearch_Click(sender As System.Object, e As System.EventArgs) Handles btnSearch.Click
        On Error Resume Next
        lblGross.Text = "Wait..."
        lblTotalBills.Text = "Wait..."
        lblCash.Text = "Wait..."
        lblCredit.Text = "Wait..."
        Panel10.Visible = True
        Panel11.Visible = True
        Application.DoEvents()
        If Label1.Text = "Sales" Then
            asPrepairChartForSaleDashBoard()
        ElseIf Label1.Text = "Purchase" Then
            asPrepairChartForPurchaseDashBoard()
        End If
        Panel10.Visible = False
        Panel11.Visible = False
        If lblGross.Text = "Wait..." Then lblGross.Text = "0.00"
        If lblTotalBills.Text = "Wait..." Then lblTotalBills.Text = "0.00"
        If lblCash.Text = "Wait..." Then lblCash.Text = "0.00"
        If lblCredit.Text = "Wait..." Then lblCredit.Text = "0.00"
        Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Starts a drag; e.Location is relative to Panel2, which moves with the form, so it stays a
    ''' fixed grab offset.
    ''' </summary>
    Private Sub Panel2_MouseDown(sender As Object, e As MouseEventArgs) Handles Panel2.MouseDown
        On Error Resume Next
        bit = 1
        p1 = Me.Location
        p2 = e.Location
    End Sub

    Private Sub Panel2_MouseMove(sender As Object, e As MouseEventArgs) Handles Panel2.MouseMove
        On Error Resume Next
        If bit = 1 Then
            ' Shifting the form by how far the cursor moved from the grab point keeps that point
            ' under the cursor.
            Me.Location = Me.Location + (e.Location - p2)
        End If
    End Sub
    Private Sub Panel2_MouseUp(sender As Object, e As MouseEventArgs) Handles Panel2.MouseUp
        On Error Resume Next
        bit = 0
    End Sub

    ''' <summary>
    ''' Hover highlight for the drag bar; MouseLeave restores the base colour.
    ''' </summary>
    Private Sub Panel2_MouseEnter(sender As Object, e As EventArgs) Handles Panel2.MouseEnter
        On Error Resume Next
        Panel2.BackColor = Color.FromArgb(255, 128, 0)
    End Sub

    ''' <summary>
    ''' Closes the form; no Handles clause ties it to an event here.
    ''' </summary>
    Private Sub PictureBox1_Click_1(sender As Object, e As EventArgs)
        On Error Resume Next
        Me.Close()
    End Sub
    ''' <summary>
    ''' Shows or hides the flp chart-type picker.
    ''' </summary>
    Private Sub PictureBox2_Click(sender As Object, e As EventArgs) Handles PictureBox2.Click
        On Error Resume Next
        If flp.Visible Then
            flp.Visible = False
        Else
            flp.Visible = True
        End If
    End Sub

    Private Sub Panel2_MouseLeave(sender As Object, e As EventArgs) Handles Panel2.MouseLeave
        On Error Resume Next
        Panel2.BackColor = Color.FromArgb(241, 97, 83)
    End Sub

    ''' <summary>
    ''' Each picker label's text becomes the chart type; the picker closes and the search runs at
    ''' once, so the chart redraws and the new type is saved.
    ''' </summary>
    Private Sub Label14_Click(sender As Object, e As EventArgs) Handles Label32.Click, Label33.Click, Label34.Click, Label35.Click, Label36.Click, Label37.Click, Label38.Click, Label39.Click, Label40.Click, Label41.Click, Label42.Click, Label43.Click, Label44.Click
        On Error Resume Next
        ' The sender is used late-bound, so any of the listed labels works without a cast to
        ' Label.
        lblChartType.Text = CType(sender, Object).text
        flp.Visible = False
        btnSearch.PerformClick()
    End Sub

    ''' <summary>
    ''' Hover highlight on a picker label, undone by MouseLeave below.
    ''' </summary>
    Private Sub Label14_MouseEnter(sender As Object, e As EventArgs) Handles Label32.MouseEnter, Label33.MouseEnter, Label34.MouseEnter, Label35.MouseEnter, Label36.MouseEnter, Label37.MouseEnter, Label38.MouseEnter, Label39.MouseEnter, Label40.MouseEnter, Label41.MouseEnter, Label42.MouseEnter, Label43.MouseEnter, Label44.MouseEnter
        On Error Resume Next
        CType(sender, Object).BorderStyle = BorderStyle.FixedSingle
        CType(sender, Object).BackColor = Color.Linen
    End Sub

    Private Sub Label14_MouseLeave(sender As Object, e As EventArgs) Handles Label32.MouseLeave, Label33.MouseLeave, Label34.MouseLeave, Label35.MouseLeave, Label36.MouseLeave, Label37.MouseLeave, Label38.MouseLeave, Label39.MouseLeave, Label40.MouseLeave, Label41.MouseLeave, Label42.MouseLeave, Label43.MouseLeave, Label44.MouseLeave
        On Error Resume Next
        CType(sender, Object).BorderStyle = BorderStyle.None
        CType(sender, Object).BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Switches the dataset and clears the figures without redrawing; the next search draws the
    ''' matching chart.
    ''' </summary>
    Private Sub cmsItems_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs) Handles cmsItems.ItemClicked
        On Error Resume Next
        Label1.Text = e.ClickedItem.Text
        lblGross.Text = ""
        lblTotalBills.Text = ""
        lblCash.Text = ""
        lblCredit.Text = ""


        ' Compared in upper case here, while the search dispatch needs "Sales" or "Purchase"
        ' exactly as written.
        If e.ClickedItem.Text.ToUpper = "PURCHASE" Then
            Label4.Text = "Gross Purchase"
            Label9.Text = "Cash Purchase"
            Label11.Text = "Credit Purchase"
        ElseIf e.ClickedItem.Text.ToUpper = "SALES" Then
            Label4.Text = "Gross Sales"
            Label9.Text = "Cash Sales"
            Label11.Text = "Credit Sales"
        End If

    End Sub

    ''' <summary>
    ''' Prints Panel1 as a picture scaled to the printable width.
    ''' </summary>
    Private Sub PrintDocument1_PrintPage(sender As Object, e As Printing.PrintPageEventArgs) Handles PrintDocument1.PrintPage
        On Error Resume Next

        Dim Pan As New Panel
        Pan = Panel1
        'Create a Bitmap and draw the panel to it.
        Dim bm As New Bitmap(Pan.Width, Pan.Height, Pan.CreateGraphics)

        ' DrawToBitmap renders the panel and its child controls, chart included, into the bitmap.
        Pan.DrawToBitmap(bm, New Rectangle(0, 0, Pan.Width, Pan.Height))


        'Declare a RectangleF variable. 
        Dim rect As New RectangleF
        'Set to the Printable area of the page.
        rect = e.PageSettings.PrintableArea


        Dim Mr As Decimal = 0.0
        ' Height-to-width ratio keeps the picture's proportions: an 800×600 panel gives 0.75, so a
        ' printable width of 750 prints 562.5 high.
        Mr = bm.Height / bm.Width
        'Draw the Bitmap to fit the printable area.
        e.Graphics.DrawImage(bm, rect.Left, rect.Top, rect.Width, Mr * rect.Width)

    End Sub

End Class
