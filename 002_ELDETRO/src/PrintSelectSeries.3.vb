' Fills one selection grid with whichever list the caller asks for: default export account names,
' party ledgers, purchase orders or godown transfers, or sale, credit-note and debit-note
' documents with optional e-way bill columns. Each list loader binds a fresh DataTable to
' DataGridView1 and sets the record-count label. E-way warnings take one path:
' ShowEWayValidationWarning sets the text, and ApplyEWayWarningLayout records the compact layout
' once, grows the form and stacks grid, action panel and warning panel above the status strip.
' ClearEWayValidationWarning puts back those recorded bounds. A separate pair of helpers lowers
' and then raises the shared JK_FrmProgress window around a dialog.
Partial Friend Class PrintSelectSeries
    Inherits System.Windows.Forms.Form

    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents rbXmlFile As System.Windows.Forms.RadioButton
    Public WithEvents rbMailCSV As System.Windows.Forms.RadioButton
    Public WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Public WithEvents rbEWay As System.Windows.Forms.RadioButton
    Public WithEvents pnlFileformat As System.Windows.Forms.Panel
    Public WithEvents txtFileformate As System.Windows.Forms.TextBox
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Public WithEvents rbCSVFile As System.Windows.Forms.RadioButton
    Public WithEvents rbCsv As System.Windows.Forms.RadioButton
    Public WithEvents lblGridSearch2 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Public WithEvents rbEInv As System.Windows.Forms.RadioButton
    Public WithEvents btnSetting As System.Windows.Forms.Button
    Public WithEvents btnVerfy As System.Windows.Forms.Button
    Public WithEvents cbOneInvoicePerPrint As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Sends the shared progress window behind this form so a dialog opened next is not hidden
    ''' under it. The form is made topmost only long enough to come forward, then TopMost is cleared
    ''' so it does not stay pinned above other windows. Any exception is ignored so the caller can
    ''' still go on to its dialog.
    ''' </summary>
    Private Sub SuspendProgressWindowForDialog()
        Try
            If JK_FrmProgress Is Nothing Then Exit Sub
            If JK_FrmProgress.IsDisposed Then Exit Sub

            JK_FrmProgress.TopMost = False
            JK_FrmProgress.SendToBack()

            If Me.Visible Then
                Me.TopMost = True
                Me.BringToFront()
                Me.Activate()
                ' DoEvents lets the z-order and activation changes take effect before TopMost is
                ' switched off again.
                Application.DoEvents()
                Me.TopMost = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Counterpart of SuspendProgressWindowForDialog, called after the dialog. It makes the
    ''' progress window topmost and active again and ignores any failure.
    ''' </summary>
    Private Sub ResumeProgressWindowAfterDialog()
        Try
            If JK_FrmProgress Is Nothing Then Exit Sub
            If JK_FrmProgress.IsDisposed Then Exit Sub

            JK_FrmProgress.TopMost = True
            JK_FrmProgress.BringToFront()
            JK_FrmProgress.Activate()
            Application.DoEvents()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Records the designed bounds only on the first call, and later calls do nothing. The layout
    ''' present at that first call becomes the compact baseline that every later restore returns to,
    ''' so it must run before the form is resized.
    ''' </summary>
    Private Sub CaptureEWayLayout()
        If eWayLayoutCaptured Then Exit Sub

        eWayCompactClientSize = Me.ClientSize
        eWayGridBounds = Panel4.Bounds
        eWayGridInnerBounds = DataGridView1.Bounds
        eWayActionBounds = Panel6.Bounds
        eWayFilterBounds = FlowLayoutPanel1.Bounds
        eWayWarningBounds = pnlEWayWarning.Bounds
        eWayLayoutCaptured = True
    End Sub

    ''' <summary>
    ''' Expanded client height is the compact height plus 120, cut down to the room below the form's
    ''' top inside the parent, or inside the screen working area when there is no parent, and never
    ''' less than the compact height. Example: compact 500, parent client 580, Top 10, chrome 30
    ''' gives 580-10-30-4=536, then min(620,536)=536.
    ''' </summary>
    Private Function AvailableEWayClientHeight() As Integer
        CaptureEWayLayout()

        Dim requestedHeight As Integer = eWayCompactClientSize.Height + 120
        Try
            ' Chrome is the title bar and border height, taken away so that outer space is
            ' compared with a client height.
            Dim chromeHeight As Integer = Math.Max(0, Me.Height - Me.ClientSize.Height)
            Dim availableHeight As Integer = 0

            If Me.Parent IsNot Nothing AndAlso Me.Parent.ClientSize.Height > 0 Then
                availableHeight = Me.Parent.ClientSize.Height - Me.Top - chromeHeight - 4
            Else
                availableHeight = Screen.FromControl(Me).WorkingArea.Bottom - Me.PointToScreen(Point.Empty).Y - chromeHeight - 4
            End If

            ' A non-positive result, meaning no usable space, leaves the full compact+120 request.
            ' An exception does the same.
            If availableHeight > 0 Then
                requestedHeight = Math.Min(requestedHeight, availableHeight)
            End If
        Catch ex As Exception

        End Try

        Return Math.Max(eWayCompactClientSize.Height, requestedHeight)
    End Function

    ''' <summary>
    ''' The busy flag stops re-entry while bounds are being changed. SuspendLayout and ResumeLayout
    ''' batch all the moves into one layout pass.
    ''' </summary>
    Private Sub ApplyEWayWarningLayout(showWarning As Boolean)
        If eWayLayoutBusy Then Exit Sub

        CaptureEWayLayout()
        eWayLayoutBusy = True
        Me.SuspendLayout()
        Try
            ' Hiding puts back every recorded bound exactly. Exit Sub still runs the Finally
            ' block, so layout resumes and the busy flag clears.
            If Not showWarning Then
                pnlEWayWarning.Visible = False
                Me.ClientSize = eWayCompactClientSize
                Panel4.Bounds = eWayGridBounds
                DataGridView1.Bounds = eWayGridInnerBounds
                Panel6.Bounds = eWayActionBounds
                FlowLayoutPanel1.Bounds = eWayFilterBounds
                pnlEWayWarning.Bounds = eWayWarningBounds
                Exit Sub
            End If

            Dim expandedHeight As Integer = AvailableEWayClientHeight()
            Me.ClientSize = New Size(eWayCompactClientSize.Width, expandedHeight)

            Dim statusHeight As Integer = Math.Max(22, StatusStrip1.Height)
            ' bottomBoundary is the lowest usable y, 4 pixels above the status strip. The status
            ' strip counts as at least 22 pixels.
            Dim bottomBoundary As Integer = expandedHeight - statusHeight - 4
            ' Gap between the warning panel's designed top and that boundary in the compact
            ' layout.
            Dim originalBottomGap As Integer = eWayCompactClientSize.Height - statusHeight - 4 - eWayWarningBounds.Top
            Dim warningHeight As Integer = Math.Min(eWayWarningBounds.Height, Math.Max(72, lblEWayWarningTitle.Bottom + 45))
            ' Warning height is the larger of the title-based minimum and the added height plus
            ' the original gap, capped at the designed height. Example: compact 500, expanded 600,
            ' status 22, warning top 400 and height 90 give a gap of 74, max(72,100+74)=174,
            ' capped to 90, so warningTop=574-90=484.
            warningHeight = Math.Min(eWayWarningBounds.Height, Math.Max(warningHeight, expandedHeight - eWayCompactClientSize.Height + originalBottomGap))
            Dim warningTop As Integer = bottomBoundary - warningHeight
            Dim originalWarningGap As Integer = eWayWarningBounds.Top - eWayActionBounds.Bottom
            ' This value is the new top of the action panel. It sits above the warning with the
            ' original spacing kept. Continuing the example: action top 340 and height 40 give a
            ' gap of 20, so 484-20-40=424.
            Dim reservedGapHeight As Integer = warningTop - originalWarningGap - eWayActionBounds.Height
            Dim originalActionGap As Integer = eWayActionBounds.Top - eWayGridBounds.Bottom

            Panel6.SetBounds(eWayActionBounds.Left, reservedGapHeight, eWayActionBounds.Width, eWayActionBounds.Height)

            ' The grid panel stretches down to the action panel and keeps the original spacing
            ' between them, with a minimum of 120. Example: grid top 10 and bottom 330 give
            ' 424-10-10=404.
            Dim gridHeight As Integer = Math.Max(120, reservedGapHeight - eWayGridBounds.Top - originalActionGap)
            Panel4.SetBounds(eWayGridBounds.Left, eWayGridBounds.Top, eWayGridBounds.Width, gridHeight)

            ' The inner grid keeps the designed difference between the panel height and the grid
            ' height, and is never shorter than 80.
            Dim gridBorderHeight As Integer = eWayGridBounds.Height - eWayGridInnerBounds.Height
            DataGridView1.SetBounds(eWayGridInnerBounds.Left, eWayGridInnerBounds.Top, eWayGridInnerBounds.Width, Math.Max(80, gridHeight - gridBorderHeight))

            FlowLayoutPanel1.SetBounds(eWayFilterBounds.Left, eWayFilterBounds.Top, eWayFilterBounds.Width, Math.Max(120, Panel6.Bottom - eWayFilterBounds.Top))
            pnlEWayWarning.SetBounds(eWayWarningBounds.Left, warningTop, eWayWarningBounds.Width, warningHeight)
            ' The text box is inset 7 pixels at the sides and 24 at the top, leaving room for the
            ' title label, with minimum sizes of 100 by 24.
            txtEWayWarning.SetBounds(7, 24, Math.Max(100, pnlEWayWarning.ClientSize.Width - 14), Math.Max(24, pnlEWayWarning.ClientSize.Height - 31))

            pnlEWayWarning.Visible = True
            pnlEWayWarning.BringToFront()
        Finally
            Me.ResumeLayout(True)
            eWayLayoutBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Collapses the layout before clearing the text. It only resets the status colour; the status
    ''' text is left as it was.
    ''' </summary>
    Private Sub ClearEWayValidationWarning()
        ApplyEWayWarningLayout(False)
        txtEWayWarning.Text = ""
        tssMsg.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' A blank or whitespace-only message clears the warning instead. DoEvents at the end paints
    ''' the panel and the red status text at once.
    ''' </summary>
    Private Sub ShowEWayValidationWarning(ByVal warningMessage As String)
        If String.IsNullOrWhiteSpace(warningMessage) Then
            ClearEWayValidationWarning()
            Exit Sub
        End If

        txtEWayWarning.Text = warningMessage.Trim()
        ApplyEWayWarningLayout(True)
        tssMsg.ForeColor = Color.Red
        tssMsg.Text = "E-Way warning found. Review the red details below; upload is still allowed."
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Splits a message into lines on LF after removing CR, trims each line, and adds only lines
    ''' that are not blank and not already in the list, using case-sensitive matching. Example:
    ''' "A\r\n\r\n A \nB" adds "A" and "B" once each. warningList must not be Nothing.
    ''' </summary>
    Private Sub AddEWayValidationWarnings(ByVal warningList As List(Of String), ByVal warningMessage As String)
        If String.IsNullOrWhiteSpace(warningMessage) Then Exit Sub

        Dim warningLines() As String = warningMessage.Replace(vbCr, "").Split(New String() {vbLf}, StringSplitOptions.RemoveEmptyEntries)
        For Each warningLine As String In warningLines
            Dim cleanLine As String = warningLine.Trim()
            If cleanLine <> "" AndAlso Not warningList.Contains(cleanLine) Then
                warningList.Add(cleanLine)
            End If
        Next
    End Sub

    Private Sub asShowDefaultmasterList()
        Dim dl As New DataTable
        dl.Columns.Add(New DataColumn("Default Accounts Export To Tally"))
        Dim dr As DataRow = dl.NewRow
        ' The row is added first and filled afterwards; this works because dr refers to the row
        ' now held by the table.
        dl.Rows.Add(dr)
        dr(0) = "SALE A/C"
        dr = dl.NewRow
        dl.Rows.Add(dr)
        dr(0) = "PURCHASE A/C"
        dr = dl.NewRow
        dl.Rows.Add(dr)
        dr(0) = "ROUNDED OFF A/C"
        dr = dl.NewRow
        dl.Rows.Add(dr)
        dr(0) = "DISCOUNT A/C"

        ' The old binding is removed and rows are cleared before the new table is bound.
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
        DataGridView1.DataSource = dl
        ' The table has a single column, so index 2 exists only when the grid holds other columns
        ' as well. Column 0 is hidden for this list, while the other lists show it again.
        DataGridView1.Columns(2).Width = 300
        DataGridView1.Columns(0).Visible = False

    End Sub
    ''' <summary>
    ''' Party codes and names sorted by name. Column 0 is made visible again because the
    ''' default-account list hides it.
    ''' </summary>
    Private Sub asShowPartyLedgerList()
        Dim mSql As String = String.Empty
        mSql = "Select pcode as Code, pname as [Account Name] from party order by pname"
        Dim dl As DataTable = New DataTable()
        dl = pmsFillDataTable(mSql, pms.ADOStrcnn)
        DataGridView1.DataSource = dl
        DataGridView1.Columns(2).Width = 80
        DataGridView1.Columns(3).Width = 300
        lblTotRec.Text = "Total Ledger: " + dl.Rows.Count.ToString()
        DataGridView1.Columns(0).Visible = True
    End Sub

    Private Sub asShowCSVList(ByVal FromDate As Date, ByVal Todate As Date)
        Dim mSql As String = String.Empty
        Dim crc As String = String.Empty

        ' The combo text is compared in upper case, so its casing does not matter. Any type other
        ' than PURCHASE ORDER loads godown transfers.
        If cmb_PrintType.Text.ToUpper = "PURCHASE ORDER" Then
            mSql = "select CO.sno as [Order no], P.pname as [Party Name],CO.date as [Order Date],CO.calculationon as [Calculation On],CO.noofitem as [Items],Co.total as [Amount],CO.narration  as [Remarks] from companyorder as CO left join party as P on CO.pcode = P.pcode " & " where CO.date between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "#  order by P.pname,CO.sno "
            crc = "Total Purchase Order: "
        Else
            ' Groups on transfer number, date and both godowns, so each transfer is one row and
            ' the count is its number of product rows. Dates are written as MM/dd/yyyy inside #
            ' delimiters, the date-literal form this SQL uses.
            mSql = "select TransferNo as [Trans No], format(sdate,'dd/MM/yyyy') as [Trans Date], FromGNo as [From Godown],Togno As [To Godown], count(transferno) As [Tot Prod] from stocktransfer Where " _
                & "Sdate Between #" & Format(FromDate, "MM/dd/yyyy") & "# And #" & Format(Todate, "MM/dd/yyyy") _
                & "#group by TransferNo,sdate,fromgno, togno order by sdate desc, Transferno Desc  "
            crc = "Total Godown Transfer: "
        End If


        Dim dl As DataTable = New DataTable()
        dl = pmsFillDataTable(mSql, pms.ADOStrcnn)
        DataGridView1.DataSource = dl
        DataGridView1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)
        DataGridView1.AutoResizeColumn(4)
        DataGridView1.AutoResizeColumn(5)
        DataGridView1.AutoResizeColumn(6)


        ' Column 6 is right-aligned; this grid index counts the grid's own columns as well as the
        ' query columns.
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        lblTotRec.Text = crc + dl.Rows.Count.ToString()
        DataGridView1.Columns(0).Visible = True

    End Sub
    ''' <summary>
    ''' Lists sale, credit-note or debit-note documents in the date range. When the matching e-way
    ''' table exists, number, validity and status columns are joined in. With showGeneratedOnly, an
    ''' inner join plus a non-blank-number filter keeps only documents that have an e-way bill.
    ''' </summary>
    Private Sub asShowEWayList(ByVal FromDate As Date, ByVal Todate As Date, ByVal PrintType As String, Optional ByVal showGeneratedOnly As Boolean = False)
        Dim Crc As Object
        Dim mSql As String


        mSql = String.Empty
        Dim extraColumns As String = String.Empty
        Dim extraJoin As String = String.Empty
        Dim extraFilter As String = String.Empty
        If PrintType = "SALE" Then
            Dim ewayTable As String = "SaleEWayBill"
            If MR_PMSCheckTable(ewayTable, pms.ADOStrcnn, True) Then
                extraColumns = ",E.EWayBillNo AS [E-Way Bill No],E.ValidUpto AS [Valid Upto],E.Status AS [E-Way Status]"
                If showGeneratedOnly Then
                    extraJoin = " INNER JOIN SaleEWayBill AS E ON sale.invno=E.invno "
                    ' Concatenating with '' turns a Null bill number into an empty string, so Null
                    ' and blank numbers are both left out.
                    extraFilter = " And trim(E.EWayBillNo & '')<>'' "
                Else
                    extraJoin = " LEFT JOIN SaleEWayBill AS E ON sale.invno=E.invno "
                End If
            End If
            ' Gross is formatted as text with two decimals in the query, so the grid shows it as
            ' formatted text.
            mSql = "SELECT sale.invno as [Inv No], sale.invdate as [Inv Date],party.pname as Party, format(sale.gross,'#########0.00') as Gross,Sale.noitem as [No Of Items],Sale.Transport " _
                    & extraColumns & " FROM (sale LEFT JOIN party ON sale.pcode = party.pcode)" & extraJoin _
                    & " WHERE invdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "#  " & Crc & extraFilter _
                    & "order by autoinc"
        ElseIf PrintType = "CREDIT NOTE" Then
            Dim ewayTable As String = "CreditEWayBill"
            If MR_PMSCheckTable(ewayTable, pms.ADOStrcnn, True) Then
                extraColumns = ",E.EWayBillNo AS [E-Way Bill No],E.ValidUpto AS [Valid Upto],E.Status AS [E-Way Status]"
                If showGeneratedOnly Then
                    extraJoin = " INNER JOIN CreditEWayBill AS E ON credit.creditno=E.creditno "
                    extraFilter = " And trim(E.EWayBillNo & '')<>'' "
                Else
                    extraJoin = " LEFT JOIN CreditEWayBill AS E ON credit.creditno=E.creditno "
                End If
            End If
            mSql = "SELECT credit.creditno as [Inv No], credit.creditdate as [Inv Date],party.pname as Party, format( credit.gross,'########0.00') as Gross,credit.noofitem as [No Of Items],credit.Transport " _
                    & extraColumns & " FROM (credit LEFT JOIN party ON credit.pcode = party.pcode)" & extraJoin _
                    & " WHERE credit.creditdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "# " & extraFilter & " ORDER BY autoinc"
        ElseIf PrintType = "DEBIT NOTE" Then
            Dim ewayTable As String = "DebitEWayBill"
            If MR_PMSCheckTable(ewayTable, pms.ADOStrcnn, True) Then
                extraColumns = ",E.EWayBillNo AS [E-Way Bill No],E.ValidUpto AS [Valid Upto],E.Status AS [E-Way Status]"
                If showGeneratedOnly Then
                    extraJoin = " INNER JOIN DebitEWayBill AS E ON debit.creditno=E.creditno "
                    extraFilter = " And trim(E.EWayBillNo & '')<>'' "
                Else
                    extraJoin = " LEFT JOIN DebitEWayBill AS E ON debit.creditno=E.creditno "
                End If
            End If
            mSql = "SELECT debit.creditno as [Inv No], debit.creditdate as [Inv Date],party.pname as Party, format( debit.gross,'########0.00') as Gross,debit.noofitem as [No Of Items],debit.Transport " _
                    & extraColumns & " FROM (debit LEFT JOIN party ON debit.pcode = party.pcode)" & extraJoin _
                    & " WHERE debit.creditdate between #" & Format(FromDate, "MM/dd/yyyy") & "# and #" & Format(Todate, "MM/dd/yyyy") & "# " & extraFilter & " ORDER BY autoinc"
        End If
        Dim dl As DataTable = New DataTable()
        dl = pmsFillDataTable(mSql, pms.ADOStrcnn)
        DataGridView1.DataSource = dl
        DataGridView1.ColumnHeadersDefaultCellStyle.WrapMode = DataGridViewTriState.[False]
        DataGridView1.AutoResizeColumn(1)
        DataGridView1.AutoResizeColumn(2)
        DataGridView1.AutoResizeColumn(3)

        ' Right-aligns grid columns 5 and 6, which come after the leading grid columns.
        DataGridView1.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridView1.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        lblTotRec.Text = "Total EWay Bill: " + dl.Rows.Count.ToString()
        DataGridView1.Columns(0).Visible = True

    End Sub

End Class
