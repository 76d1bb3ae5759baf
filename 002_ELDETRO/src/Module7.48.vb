Option Strict Off
Option Explicit On
Imports System.Data.OleDb

Partial Module Module7

    ''' <summary>
    ''' LabelShow(39) shows the GST nature of the sale (BOS, B2B, B2CL, B2CS) by the rules of
    ''' asCheckInvNatureCommon; no net amount hides it.
    ''' </summary>
    Sub asCheckInvNatureSale(ByRef asFrm As Form3)
        On Error Resume Next
        Dim nature As String = asCheckInvNatureCommon(Val(asFrm.Text14.Text), asFrm.Label65.Text, asFrm.txtCommon(5).Text, If(asFrm.Combo17.Visible, asFrm.Combo17.Text, ""))
        asFrm.LabelShow(39).Text = nature
        asFrm.LabelShow(39).Visible = (nature <> "")
    End Sub

    ''' <summary>
    ''' Shows as many multi-discount boxes as the multidiscount setting asks for, as
    ''' pmsUseLevelOfMultiDiscount_quotation does: 0 hides the frame, 2 (or -1) shows two of each
    ''' group of four, 3 three, 4 all.
    ''' </summary>
    Sub dmUseLevelOfMultiDiscount(ByVal asFrm As Form3)
        On Error Resume Next
        Dim levId As Integer = Val(Mytable328.Fields("multidiscount").Value)
        asFrm._Frame1_3.Width = 215
        For dino As Integer = 0 To 7
            asFrm.txtDiscCommon(dino).Visible = False
        Next
        If levId = 0 Then
            asFrm._Frame1_3.Visible = False
        ElseIf levId = -1 Or levId = 2 Or levId = 3 Then
            asFrm._Frame1_3.Width = If(levId = 3, 169, 122)
            For dino As Integer = 0 To 7
                asFrm.txtDiscCommon(dino).Visible = (dino Mod 4) < If(levId = 3, 3, 2)
            Next
        ElseIf levId = 4 Then
            For dino As Integer = 0 To 7
                asFrm.txtDiscCommon(dino).Visible = True
            Next
        End If
    End Sub

    ''' <summary>
    ''' The party's dealing note (party.remarks, kept by the party master's "show while dealing
    ''' with party") is shown when the party is picked.
    ''' </summary>
    Sub ShowDealingPartyMessage(ByVal PartyCode As Integer)
        On Error Resume Next
        If PartyCode = 0 Then Exit Sub
        Dim cmd As New OleDbCommand("select remarks from party where pcode = ?", G_OleCon)
        cmd.Parameters.AddWithValue("pcode", PartyCode)
        Dim msg As String = Convert.ToString(cmd.ExecuteScalar()).Trim
        If msg <> "" Then MessageBox.Show(msg, "Dealing With Party", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' The districts a bill series is limited to (billserieshqtrdetail) as "1,4,7" for an
    ''' "In (...)" filter of the party list; "" when the series is not limited.
    ''' </summary>
    Function PartySeriesSelection(ByVal SeriesName As String) As String
        On Error Resume Next
        If Trim(SeriesName) = "" Then Return ""
        Dim cmd As New OleDbCommand("select districtno from billserieshqtrdetail where seriesname = ?", G_OleCon)
        cmd.Parameters.AddWithValue("seriesname", Trim(SeriesName))
        Dim ids As New List(Of String)
        Using rd As OleDbDataReader = cmd.ExecuteReader()
            While rd.Read()
                If Not IsDBNull(rd(0)) Then ids.Add(CStr(Val(rd(0))))
            End While
        End Using
        Return String.Join(",", ids)
    End Function

    ''' <summary>
    ''' How many companies the bill series limits the product list to (billseriescompdetail); 0
    ''' when it is not limited, so the caller reloads the full product list.
    ''' </summary>
    Function ProDSeriesSelection(ByVal SeriesName As String, ByVal P_ProdForm As Object) As Integer
        On Error Resume Next
        If Trim(SeriesName) = "" Then Return 0
        Dim cmd As New OleDbCommand("select count(*) from billseriescompdetail where seriesname = ?", G_OleCon)
        cmd.Parameters.AddWithValue("seriesname", Trim(SeriesName))
        Return CInt(Val(cmd.ExecuteScalar()))
    End Function

    ''' <summary>
    ''' In multi-window entry, closing an unsaved invoice whose number is already passed by a
    ''' saved one (same series) would leave a gap: the user confirms. True lets the window close.
    ''' </summary>
    Function asCheckInvoiceIfItIsMissing(ByVal InvType As String, ByVal InvNo As String, ByVal SeriesName As String) As Boolean
        On Error Resume Next
        If Val(InvNo) = 0 Then Return True
        Dim tbl As String = If(UCase(InvType) = "TOUT", "transferout", "sale")
        Dim sql As String = "select count(*) from " & tbl & " where val(invno) > ?"
        If SeriesName <> "" Then sql &= " and seriesname = ?"
        Dim cmd As New OleDbCommand(sql, G_OleCon)
        cmd.Parameters.AddWithValue("invno", Val(InvNo))
        If SeriesName <> "" Then cmd.Parameters.AddWithValue("seriesname", SeriesName)
        If Val(cmd.ExecuteScalar()) = 0 Then Return True
        Return MsgBox("Invoice No. " & InvNo & " Is Not Saved While Later Invoices Are." & vbCr & "It Will Be Missing In The Series." & vbCr & "Close Anyway?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Missing Invoice") = MsgBoxResult.Yes
    End Function

    ''' <summary>
    ''' Item information of the line in hand: cases (quantity over lblTotCases(0), the product's
    ''' pieces a case) and weight (quantity times lblWeight.Tag, the product's weight).
    ''' </summary>
    Sub asLoadItemInformtion(ByVal asFrm As Object)
        On Error Resume Next
        Dim qty As Double = Val(asFrm.Text23.Text) + Val(asFrm.Text19.Text)
        Dim perCase As Double = Val(asFrm.lblTotCases(0).Text)
        asFrm.lblTotCases(2).Text = If(perCase > 0 And qty > 0, "Cases: " & Format(qty / perCase, "#####0.00"), "")
        asFrm.lblWeight.Text = "Wt.:" & If(Val(asFrm.lblWeight.Tag) > 0 And qty > 0, Format(qty * Val(asFrm.lblWeight.Tag), "#####0.000"), "")
    End Sub

    ''' <summary>
    ''' The document information of a sale or transfer-out taken over from the packing slip it is
    ''' made from (the first of PackNos "12,13"): the slip is the challan, and its transport and
    ''' order details are copied.
    ''' </summary>
    Sub PmsFillDocumentInfoFromPackChallan(ByVal DocInfo As pmsFrmDistributionObj, ByVal PackNos As String)
        On Error Resume Next
        Dim packNo As String = Trim(Split(PackNos, ",")(0))
        If packNo = "" Then Exit Sub
        Dim cmd As New OleDbCommand("select * from pack where invno = ?", G_OleCon)
        cmd.Parameters.AddWithValue("invno", packNo)
        Dim dt As New DataTable
        dt.Load(cmd.ExecuteReader())
        If dt.Rows.Count = 0 Then Exit Sub
        Dim r As DataRow = dt.Rows(0)
        DocInfo.txtChallanNo.Text = packNo
        If Not IsDBNull(r("invdate")) Then DocInfo.txtChallanDate.Text = Format(CDate(r("invdate")), "dd/MM/yyyy")
        DocInfo.Text26.Text = Convert.ToString(r("lrno"))
        If Not IsDBNull(r("lrdate")) Then DocInfo.Text30.Text = Format(CDate(r("lrdate")), "dd/MM/yyyy")
        DocInfo.Text25.Text = Convert.ToString(r("nofcases"))
        DocInfo.txtOrderNo.Text = Convert.ToString(r("orderno"))
        If Not IsDBNull(r("orderdate")) Then DocInfo.txtOrderDate.Text = Format(CDate(r("orderdate")), "dd/MM/yyyy")
        DocInfo.txtOrderBy.Text = Convert.ToString(r("sorderby"))
        DocInfo.txtRDPermit.Text = Convert.ToString(r("rdpermit"))
        DocInfo.txtPrivateMark.Text = Convert.ToString(r("privatemark"))
    End Sub

    ''' <summary>
    ''' Prints a sale ("DISTRIBUTION") or transfer-out ("TRANSFEROUT") straight to the printer
    ''' through the print helper, NoOfCopies times, in the layout RecordName of
    ''' distributionparameter; the argument string is the one PrintDialogPrint_PDF builds, with
    ''' PRINTER in place of PREVIEW.
    ''' </summary>
    Sub PrintDialogPrint_QuickPrint(ByVal Tag As String, ByVal InvNo As String, ByVal RecordName As String, ByVal NoOfCopies As Integer)
        On Error Resume Next
        Dim head As String = If(UCase(Tag) = "TRANSFEROUT", "TRANSFEROUT", "DISTRIBUTION")
        Dim tables As String = If(head = "TRANSFEROUT", "transferout@transferoutdetail", "sale@saledetail")
        Dim printerName As String = ""
        Dim cmd As New OleDbCommand("select headline10 from distributionparameter where recordname = ?", G_OleCon)
        cmd.Parameters.AddWithValue("recordname", RecordName)
        printerName = Convert.ToString(cmd.ExecuteScalar())
        Dim dr() As DataRow = KbModCommonForAll.GetParameter2DataTable("(FieldName1='WINDOWCR13PRINT' Or FieldName1='NEWWINDOSPRINT') And FieldValue1=1", False, 0, False)
        Dim helper As String = Application.StartupPath + If(dr.Length > 0, "\PmsPrtwnNet4v2.exe", "\pmsprtwn.exe")
        helper = ResolveIsolatedNetPrintHelperPath(Application.StartupPath, printerName, helper)
        Dim rno As Long = Int(99999 * Rnd() + 1)
        pms.PFile = "\T" & LTrim(Str$(rno)) & LTrim(Today.Day) & ".txt"
        Dim args As String = "             @" & head & "@" & InvNo & "@" & RecordName & "@1@" & tables & "@" & pms.PFile & "@|PMS|" & RecordName & "|PMS|" & InvNo & "|PMS||PMS||PMS|" & Math.Max(1, NoOfCopies) & "|PMS|PRINTER|PMS||PMS|PMS1|PMS|" & pms.LoginOperator & "|PMS|" + pms.ADOStrcnn & "|PMS||PMS||PMS|1"
        args += GlobalErrorHandler.BuildErrorMessageParam()
        Dim info As New ProcessStartInfo(helper, args)
        info.WindowStyle = ProcessWindowStyle.Hidden
        info.UseShellExecute = True
        info.CreateNoWindow = True
        Process.Start(info)
    End Sub
End Module
