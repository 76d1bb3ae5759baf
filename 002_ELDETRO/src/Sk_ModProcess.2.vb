' Loads a saved processing record, picked by the name in the form's Text1 box, and fills the form
' with it. showprocessdata takes the form late-bound as Object and clears it through ClearProcess.
' It then runs three parameterized queries on a connection opened from PmsConMfg. The header row
' comes from processing joined to party, the input lines from processingindetail go into dgIn, and
' the output lines from processingoutdetail go into dgOut. Whether any output lines exist decides
' if the two command buttons read Modify or Accept.
Imports System.Data.OleDb
Imports pmsCommonNet4v2.ModCommon
Module Sk_ModProcess



    Public Sub showprocessdata(ByVal frm As Object)
        ' With On Error Resume Next, a statement that raises an error is passed over and the next
        ' line runs. A control whose assignment fails, for example from a DBNull column, keeps
        ' what ClearProcess left in it.
        On Error Resume Next
        Dim Sqls As String = String.Empty
        Dim inp1 As String = String.Empty
        Dim s As Integer = 0
        Dim z As String = String.Empty
        Dim rs As New DataTable
        Dim cmd As OleDb.OleDbCommand
        Dim adp As New OleDb.OleDbDataAdapter
        ' The "  /    " value is a blank month/year mask. It survives only when the box is empty
        ' and the record has no date either.
        Dim mfgdt As String = "  /    "
        If frm.txtMfgdate.Text.ToString.Trim.Replace("/", "").Length > 0 Then

            ' The box is read as MM/yyyy, with characters 0-1 as the month and 3-6 as the year,
            ' pinned to day 1. A box reading 03 and year Y becomes the string 03/01/Y.
            mfgdt = Format(New Date(Val(frm.txtMfgdate.Text.ToString.Substring(3, 4)), Val(frm.txtMfgdate.Text.ToString.Substring(0, 2)), 1), "MM/dd/yyyy")
        End If
        Dim expdt As String = "  /    "
        If frm.txtExpdate.Text.ToString.Trim.Replace("/", "").Length > 0 Then

            expdt = Format(New Date(Val(frm.txtExpdate.Text.ToString.Substring(3, 4)), Val(frm.txtExpdate.Text.ToString.Substring(0, 2)), 1), "MM/dd/yyyy")
        End If
        ' The queries below use scon. G_OleCon is only created or reopened here so that it is open
        ' afterwards.
        scon = New OleDb.OleDbConnection(PmsConMfg)
        scon.Open()


        ' The grids are cleared before rows are appended to them, so repeated loads do not pile up
        ' lines.
        ClearProcess(frm)
        If G_OleCon Is Nothing Then
            G_OleCon = New OleDbConnection()
            G_OleCon.ConnectionString = ADOStrcnn
            G_OleCon.Open()
        End If
        If G_OleCon.State = ConnectionState.Closed Then
            G_OleCon.Open()
        End If
        Dim Dbname As String = $"{fileName.Substring(fileName.LastIndexOf("\") + 1)}.accdb"

        ' The left join keeps the processing row even when WorkMan matches no party code. pname
        ' and pcode are then DBNull, which ToString turns into empty text and Val turns into "0".
        Sqls = "SELECT " &
        "processing.dateofprocessing, " &
        "processing.BatchNo, " &
        "processing.BatchSizeLt, " &
        "processing.BatchSizeUnit, " &
        "processing.mfgdate, " &
        "processing.expdate, " &
        "processing.RNoRM, " &
        "processing.RNoPM, " &
        "processing.planforprocessing, " &
        "processing.WorkMan, " &
        "processing.inquantity, " &
        "processing.outquantity, " &
        "processing.inqty, " &
        "processing.FromAmount, " &
        "processing.outqty, " &
        "processing.ToAmount, " &
        "processing.naration, " &
        "processing.remarks, " &
        "processing.ProdLoss, " &
        "processing.RejQty, " &
        "processing.rejrate, " &
        "processing.psqty, " &
        "processing.MfgCost, " &
        "processing.OtherCost," &
        "processing.othercostper, " &
        "processing.TotalCost," &
        "processing.totalhrs,processing.Prodno, processing.QCQty, processing.MfgStockConv,p.pname,p.pcode " &
        "From processing left join [party] as p on processing.WorkMan =p.pcode " &
        "WHERE processing.processingname = ?"
        adp.Dispose()
        adp = New OleDb.OleDbDataAdapter(Sqls, scon)
        ' OleDb binds ? placeholders by position, so "@processingname" is only a label. The value
        ' is Text1 with spaces trimmed from both ends.
        adp.SelectCommand.Parameters.AddWithValue("@processingname", LTrim(RTrim(frm.Text1.Text)))
        adp.Fill(rs)
        If rs.Rows.Count > 0 Then
            ' Only the first matching header row is shown.
            Dim y As Integer = 0
            If Not IsDBNull(rs.Rows(y)("dateofprocessing")) Then

                ' The stored processing date is shown day first, so the 4th of March displays as
                ' 04/03/yyyy.
                frm.txtproddate.Text = Format(CDate(rs.Rows(y)("dateofprocessing")), "dd/MM/yyyy")
            Else
                frm.txtproddate.Text = ""
            End If
            frm.Text11.Text = rs.Rows(y)("BatchNo")
            frm.Text12.Text = rs.Rows(y)("batchsizelt")
            frm.Text13.Text = rs.Rows(y)("batchsizeunit")
            If Not IsDBNull(rs.Rows(y)("mfgdate")) Then
                ' A stored date replaces the value built from the box. With no stored date, the
                ' MM/dd/yyyy string built above is written back to the box.
                mfgdt = Format(rs.Rows(y)("mfgdate"), "MM/yyyy")
            End If
            If Not IsDBNull(rs.Rows(y)("expdate")) Then
                expdt = Format(rs.Rows(y)("expdate"), "MM/yyyy")
            End If
            frm.txtMfgDate.text = mfgdt
            frm.txtExpdate.text = expdt
            frm.Text14.Text = rs.Rows(y)("rnorm")
            frm.Text15.Text = rs.Rows(y)("rnopm")
            frm.Text41.Text = rs.Rows(y)("planforprocessing")
            frm.Text39.Text = rs.Rows(y)("pname").ToString
            frm.Text38.Text = Val(rs.Rows(y)("pcode").ToString).ToString
            cmd.Dispose()
            frm.Text9.Text = rs.Rows(y)("inquantity")
            frm.Text10.Text = rs.Rows(y)("outquantity")
            frm.Text7.Text = rs.Rows(y)("inqty")
            frm.Text26.Text = rs.Rows(y)("FromAmount")
            frm.Text8.Text = rs.Rows(y)("outqty")
            frm.Text27.Text = rs.Rows(y)("ToAmount")
            frm.Text5.Text = rs.Rows(y)("naration")
            frm.Text6.Text = rs.Rows(y)("remarks")
            ' "########0.00" keeps at least one integer digit and two decimals: 5 shows as "5.00"
            ' and 0.456 as "0.46".
            frm.Text16.Text = Format(rs.Rows(y)("prodloss"), "########0.00")
            frm.Text17.Text = Format(rs.Rows(y)("rejqty"), "########0.00")
            frm.Text24.Text = Format(rs.Rows(y)("rejrate"), "########0.00")
            frm.Text25.Text = Format(Val(rs.Rows(y)("psqty")), "########0.00")
            frm.Text18.Text = Format(rs.Rows(y)("mfgcost"), "########0.00")
            frm.Text28.Text = Format(rs.Rows(y)("othercost"), "########0.00")
            frm.Text46.Text = Format(rs.Rows(y)("othercostper"), "########0.00")
            frm.Text29.Text = Format(rs.Rows(y)("totalcost"), "########0.00")
            frm.Text30.Text = rs.Rows(y)("totalhrs")
            frm.Text32.Text = rs.Rows(y)("prodno")
            frm.Text19.Text = Format(rs.Rows(y)("qcqty"), "########0.00")
            frm.Check1.Checked = rs.Rows(y)("MfgStockConv")
            ' The buttons are enabled only when a header row was found.
            frm.Command1.Enabled = True
            frm.Command2.Enabled = True
        End If
        Sqls = "SELECT " &
            "processingindetail.processingname, " &
            "processingindetail.inpno1, " &
            "processingindetail.inpno1qty,  " &
            "processingindetail.BatchNo, " &
            "processingindetail.Rate,processingindetail.ARNo,processingindetail.GodownName " &
            " From processingindetail" &
            "  Where processingindetail.processingname = ?"
        adp.Dispose()
        adp = New OleDb.OleDbDataAdapter(Sqls, scon)
        adp.SelectCommand.Parameters.AddWithValue("@processingname", Trim(frm.Text1.Text))
        rs.Clear()
        ' A new table is used so that columns from the header query do not carry into the detail
        ' results.
        rs = New DataTable
        adp.Fill(rs)
        If rs.Rows.Count > 0 Then
            For x = 0 To rs.Rows.Count - 1
                frm.dgIn.Rows.Add()
                ' s is the index of the row just added, and every cell of that row is filled
                ' through it.
                s = frm.dgIn.RowCount - 1
                frm.dgIn(0, s).Value = rs.Rows(x)("inpno1").ToString
                ' Column 1 takes Sk_ProcessProductName's result for the product number in column
                ' 0.
                frm.dgIn(1, s).Value = Sk_ProcessProductName(rs.Rows(x)("inpno1"))
                frm.dgIn(2, s).Value = rs.Rows(x)("batchno")
                frm.dgIn(3, s).Value = rs.Rows(x)("arno")
                frm.dgIn(4, s).Value = Format(rs.Rows(x)("rate"), "########0.00")
                frm.dgIn(5, s).Value = rs.Rows(x)("inpno1qty")
                ' The godown column, index 6 here, is filled only when Mytable328's Godown field
                ' is True.
                If Mytable328.Fields("Godown").Value = True Then
                    frm.dgIn(6, s).Value = rs.Rows(x)("GodownName")
                End If
            Next
        End If
        Sqls = "SELECT " &
            "processingoutdetail.processingname, " &
            "processingoutdetail.outpno1, " &
            "processingoutdetail.outpno1qty,  " &
            "processingoutdetail.BatchNo, " &
            "processingoutdetail.Rate,processingoutdetail.GodownName " &
            " From processingoutdetail" &
            "  Where processingoutdetail.processingname = ?"
        adp.Dispose()
        adp = New OleDb.OleDbDataAdapter(Sqls, scon)
        adp.SelectCommand.Parameters.AddWithValue("@processingname", Trim(frm.Text1.Text))
        rs.Clear()
        rs = New DataTable
        adp.Fill(rs)
        If rs.Rows.Count > 0 Then
            ' Output lines mean the entry already exists, so the buttons switch to modify
            ' captions. The & marks each caption's access key.
            frm.Command1.Text = "&Modify"
            frm.Command2.Text = "Modify &Print"
            For x = 0 To rs.Rows.Count - 1
                frm.dgOut.Rows.Add()
                s = frm.dgOut.RowCount - 1
                frm.dgOut(0, s).value = rs.Rows(x)("outpno1").ToString
                frm.dgOut(1, s).Value = Sk_ProcessProductName(rs.Rows(x)("outpno1"))
                frm.dgOut(2, s).Value = rs.Rows(x)("batchno")
                frm.dgOut(3, s).Value = Format(rs.Rows(x)("rate"), "########0.00")
                frm.dgOut(4, s).Value = rs.Rows(x)("outpno1qty")
                If Mytable328.Fields("Godown").Value = True Then
                    ' The output grid has no AR number column, so its godown column sits at index
                    ' 5 rather than 6.
                    frm.dgOut(5, s).Value = rs.Rows(x)("GodownName")
                End If
            Next
        Else
            ' With no output lines, the entry is treated as new and the buttons offer Accept.
            frm.Command1.Text = "&Accept"
            frm.Command2.Text = "Accept &Print"
            Exit Sub
        End If
        scon.Close()
    End Sub

End Module
